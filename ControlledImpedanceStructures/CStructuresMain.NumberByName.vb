' Maps a structure's display name to that structure's number by matching the name, as a whole
' string, against a fixed list of labels in one Select Case inside GetStructureNumberByName. Each
' label is paired by hand with one structure field of CStructuresMain. The number returned is read
' from that field's Structure_Number when the call is made, not stored in this code. A name
' matching no label leaves the result at 0, so a 0 result means either an unknown name or a
' structure whose own number is 0. The function itself assigns nothing but its own result.
Option Explicit On

Imports System
Imports System.Math

Imports System.Windows.Forms

Partial Public Class CStructuresMain


    ' *****************************************************************************************
    ' *             This function will retrieve the  Structure Number given the Structure Name                        *
    ' *****************************************************************************************

    Public Function GetStructureNumberByName(ByVal p_strStructureName As String) As Integer


        ' Assigning to the function name sets the return value without leaving the function, so
        ' this 0 survives only when no Case below runs. Three kinds of input fall through the
        ' Select, which has no Case Else, and come back as 0: a Nothing name, an unlisted name, or
        ' a listed name with a stray leading or trailing space.
        GetStructureNumberByName = 0

        ' The first Case whose label equals the whole argument wins and the rest are skipped, so
        ' labels must stay distinct: a second copy of a label added further down would never be
        ' reached. Nothing here trims or normalises the argument, so it must be spelled exactly as
        ' a label. For example, "Surface Microstrip 1B" matches, while "Surface Microstrip 1B "
        ' does not.
        Select Case p_strStructureName
            ' Each branch reads Structure_Number from the field named after its label. Adding a
            ' structure therefore means adding both a label here and the matching field read. A
            ' branch that read the wrong field would quietly return another structure's number,
            ' with nothing to flag it.
            Case "Broadside Stripline 2S"
                GetStructureNumberByName = _BroadsideStripline2S.Structure_Number

            Case "Broadside Stripline 3S"
                GetStructureNumberByName = _BroadsideStripline3S.Structure_Number

            Case "Coated Coplanar Strips 1B"
                GetStructureNumberByName = _CoatedCoplanarStrips1B.Structure_Number

            Case "Coated Coplanar Strips 2B"
                GetStructureNumberByName = _CoatedCoplanarStrips2B.Structure_Number

            ' Labels that say "With Lower GND" read fields spelled with "WithGround", so searching
            ' the field names for the label text, or the reverse, will not find these pairs. Here
            ' the 2B label comes before the 1B one, which has no effect because the two labels
            ' differ.
            Case "Coated Coplanar Strips With Lower GND 2B"
                GetStructureNumberByName = _CoatedCoplanarStripsWithGround2B.Structure_Number

            Case "Coated Coplanar Strips With Lower GND 1B"
                GetStructureNumberByName = _CoatedCoplanarStripsWithGround1B.Structure_Number

            Case "Coated Coplanar Waveguide 1B"
                GetStructureNumberByName = _CoatedCoplanarWaveguide1B.Structure_Number

            Case "Coated Coplanar Waveguide 2B"
                GetStructureNumberByName = _CoatedCoplanarWaveguide2B.Structure_Number

            Case "Coated Coplanar Waveguide With Lower GND 1B"
                GetStructureNumberByName = _CoatedCoplanarWaveguideWithGround1B.Structure_Number

            Case "Coated Coplanar Waveguide With Lower GND 2B"
                GetStructureNumberByName = _CoatedCoplanarWaveguideWithGround2B.Structure_Number

            Case "Coated Microstrip 1B"
                GetStructureNumberByName = _CoatedMicrostrip1B.Structure_Number

            Case "Coated Microstrip 2B"
                GetStructureNumberByName = _CoatedMicrostrip2B.Structure_Number

            ' The "Diff" labels begin here. Each pairs with a field whose name starts with "Diff"
            ' and otherwise follows the same text as its non-Diff counterpart further down, so the
            ' two sets are easy to mix up when editing.
            Case "Diff Coated Coplanar Strips 1B"
                GetStructureNumberByName = _DiffCoatedCoplanarStrips1B.Structure_Number

            Case "Diff Coated Coplanar Strips 2B"
                GetStructureNumberByName = _DiffCoatedCoplanarStrips2B.Structure_Number

            Case "Diff Coated Coplanar Strips With Lower GND 1B"
                GetStructureNumberByName = _DiffCoatedCoplanarStripsWithGround1B.Structure_Number

            Case "Diff Coated Coplanar Strips With Lower GND 2B"
                GetStructureNumberByName = _DiffCoatedCoplanarStripsWithGround2B.Structure_Number

            Case "Diff Coated Coplanar Waveguide 1B"
                GetStructureNumberByName = _DiffCoatedCoplanarWaveguide1B.Structure_Number

            Case "Diff Coated Coplanar Waveguide 2B"
                GetStructureNumberByName = _DiffCoatedCoplanarWaveguide2B.Structure_Number

            Case "Diff Coated Coplanar Waveguide With Lower GND 1B"
                GetStructureNumberByName = _DiffCoatedCoplanarWaveguideWithGround1B.Structure_Number

            Case "Diff Coated Coplanar Waveguide With Lower GND 2B"
                GetStructureNumberByName = _DiffCoatedCoplanarWaveguideWithGround2B.Structure_Number

            ' Suffixes such as 1B1A or 2B1A are part of both the matched text and the field name.
            ' A name that differs only in its suffix picks a different structure or none at all:
            ' "Diff Embedded Coplanar Strips 1B" has no label here and returns 0.
            Case "Diff Embedded Coplanar Strips 1B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarStrips1B1A.Structure_Number

            Case "Diff Embedded Coplanar Strips 2B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarStrips2B1A.Structure_Number

            Case "Diff Embedded Coplanar Strips With Lower GND 1B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_Number

            Case "Diff Embedded Coplanar Strips With Lower GND 2B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_Number

            Case "Diff Embedded Coplanar Waveguide 1B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarWaveguide1B1A.Structure_Number

            Case "Diff Embedded Coplanar Waveguide 2B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarWaveguide2B1A.Structure_Number

            Case "Diff Embedded Coplanar Waveguide With Lower GND 1B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_Number

            Case "Diff Embedded Coplanar Waveguide With Lower GND 2B1A"
                GetStructureNumberByName = _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_Number

            ' Within the offset groups the labels run 1B1A, 2B1A, 1B2A, 2B2A rather than in text
            ' order. Order has no effect on the result, since each label can match only itself.
            Case "Diff Offset Coplanar Strips 1B1A"
                GetStructureNumberByName = _DiffOffsetCoplanarStrips1B1A.Structure_Number

            Case "Diff Offset Coplanar Strips 2B1A"
                GetStructureNumberByName = _DiffOffsetCoplanarStrips2B1A.Structure_Number

            Case "Diff Offset Coplanar Strips 1B2A"
                GetStructureNumberByName = _DiffOffsetCoplanarStrips1B2A.Structure_Number

            Case "Diff Offset Coplanar Strips 2B2A"
                GetStructureNumberByName = _DiffOffsetCoplanarStrips2B2A.Structure_Number

            Case "Diff Offset Coplanar Waveguide 1B1A"
                GetStructureNumberByName = _DiffOffsetCoplanarWaveguide1B1A.Structure_Number

            Case "Diff Offset Coplanar Waveguide 2B1A"
                GetStructureNumberByName = _DiffOffsetCoplanarWaveguide2B1A.Structure_Number

            Case "Diff Offset Coplanar Waveguide 1B2A"
                GetStructureNumberByName = _DiffOffsetCoplanarWaveguide1B2A.Structure_Number

            Case "Diff Offset Coplanar Waveguide 2B2A"
                GetStructureNumberByName = _DiffOffsetCoplanarWaveguide2B2A.Structure_Number

            Case "Diff Surface Coplanar Strips 1B"
                GetStructureNumberByName = _DiffSurfaceCoplanarStrips1B.Structure_Number

            Case "Diff Surface Coplanar Strips 2B"
                GetStructureNumberByName = _DiffSurfaceCoplanarStrips2B.Structure_Number

            Case "Diff Surface Coplanar Strips With Lower GND 1B"
                GetStructureNumberByName = _DiffSurfaceCoplanarStripsWithGround1B.Structure_Number

            Case "Diff Surface Coplanar Strips With Lower GND 2B"
                GetStructureNumberByName = _DiffSurfaceCoplanarStripsWithGround2B.Structure_Number

            Case "Diff Surface Coplanar Waveguide 1B"
                GetStructureNumberByName = _DiffSurfaceCoplanarWaveguide1B.Structure_Number

            Case "Diff Surface Coplanar Waveguide 2B"
                GetStructureNumberByName = _DiffSurfaceCoplanarWaveguide2B.Structure_Number

            Case "Diff Surface Coplanar Waveguide With Lower GND 1B"
                GetStructureNumberByName = _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_Number

            Case "Diff Surface Coplanar Waveguide With Lower GND 2B"
                GetStructureNumberByName = _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_Number

            ' Worked trace: "Edge Coupled MicroCoax 1B1A" matches this Case, so the function takes
            ' _EdgeCoupledMicroCoax1B1A.Structure_Number as its value. It then skips every later
            ' Case and returns that value unchanged. The capitalisation "MicroCoax" is part of the
            ' text that must match.
            Case "Edge Coupled MicroCoax 1B1A"
                GetStructureNumberByName = _EdgeCoupledMicroCoax1B1A.Structure_Number

            Case "Edge Coupled Coated Microstrip 1B"
                GetStructureNumberByName = _EdgeCoupledCoatedMicrostrip1B.Structure_Number

            Case "Edge Coupled Coated Microstrip 2B"
                GetStructureNumberByName = _EdgeCoupledCoatedMicrostrip2B.Structure_Number

            Case "Edge Coupled Embedded Microstrip 1B1A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_Number

            ' Labels ending in 1R sit beside the same labels without it, such as 1B1A and 1B1A1R.
            ' Both are listed because a match needs the full string, so "Edge Coupled Embedded
            ' Microstrip 1B1A" never reaches the 1B1A1R branch.
            Case "Edge Coupled Embedded Microstrip 1B1A1R"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_Number

            Case "Edge Coupled Embedded Microstrip 1B2A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_Number

            Case "Edge Coupled Embedded Microstrip 1E1B2A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_Number

            Case "Edge Coupled Embedded Microstrip 2B1A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_Number

            Case "Edge Coupled Embedded Microstrip 2B1A1R"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_Number

            Case "Edge Coupled Embedded Microstrip 2B2A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_Number

            Case "Edge Coupled Embedded Microstrip 2B2A1R"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_Number

            Case "Edge Coupled Offset Stripline 1B1A"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline1B1A.Structure_Number

            Case "Edge Coupled Offset Stripline 1B1A1R"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline1B1A1R.Structure_Number

            Case "Edge Coupled Offset Stripline 1B2A"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline1B2A.Structure_Number

            Case "Edge Coupled Offset Stripline 1B2A1R"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline1B2A1R.Structure_Number

            Case "Edge Coupled Offset Stripline 2B1A"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline2B1A.Structure_Number

            Case "Edge Coupled Offset Stripline 2B1A1R"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline2B1A1R.Structure_Number

            Case "Edge Coupled Offset Stripline 2B2A"
                GetStructureNumberByName = _EdgeCoupledOffsetStripline2B2A.Structure_Number

            Case "Edge Coupled Surface Microstrip 1B"
                GetStructureNumberByName = _EdgeCoupledSurfaceMicrostrip1B.Structure_Number

            Case "Edge Coupled Surface Microstrip 2B"
                GetStructureNumberByName = _EdgeCoupledSurfaceMicrostrip2B.Structure_Number

            ' These two Edge Coupled Embedded Microstrip labels come after the Edge Coupled
            ' Surface Microstrip labels rather than beside their siblings. Because matching does
            ' not depend on position, they behave exactly as if listed with the others.
            Case "Edge Coupled Embedded Microstrip 1B2A1R"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_Number

            Case "Edge Coupled Embedded Microstrip 1E1B1A"
                GetStructureNumberByName = _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_Number

            ' The coplanar Embedded, Offset and Surface labels below mirror the Diff coplanar
            ' labels above, label for label, without the prefix. Each reads its own field, so
            ' changing one structure's label needs an edit only in its own branch.
            Case "Embedded Coplanar Strips 1B1A"
                GetStructureNumberByName = _EmbeddedCoplanarStrips1B1A.Structure_Number

            Case "Embedded Coplanar Strips 2B1A"
                GetStructureNumberByName = _EmbeddedCoplanarStrips2B1A.Structure_Number

            Case "Embedded Coplanar Strips With Lower GND 1B1A"
                GetStructureNumberByName = _EmbeddedCoplanarStripsWithGround1B1A.Structure_Number

            Case "Embedded Coplanar Strips With Lower GND 2B1A"
                GetStructureNumberByName = _EmbeddedCoplanarStripsWithGround2B1A.Structure_Number

            Case "Embedded Coplanar Waveguide 1B1A"
                GetStructureNumberByName = _EmbeddedCoplanarWaveguide1B1A.Structure_Number

            Case "Embedded Coplanar Waveguide 2B1A"
                GetStructureNumberByName = _EmbeddedCoplanarWaveguide2B1A.Structure_Number

            Case "Embedded Coplanar Waveguide With Lower GND 1B1A"
                GetStructureNumberByName = _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_Number

            Case "Embedded Coplanar Waveguide With Lower GND 2B1A"
                GetStructureNumberByName = _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_Number

            ' The Embedded Microstrip labels include 1E1B1A and 1E1B2A forms next to 1B1A and
            ' 1B2A. Each is a separate label with its own field, and no shorter form stands in for
            ' a longer one.
            Case "Embedded Microstrip 1B1A"
                GetStructureNumberByName = _EmbeddedMicrostrip1B1A.Structure_Number

            Case "Embedded Microstrip 1B2A"
                GetStructureNumberByName = _EmbeddedMicrostrip1B2A.Structure_Number

            Case "Embedded Microstrip 1E1B1A"
                GetStructureNumberByName = _EmbeddedMicrostrip1E1B1A.Structure_Number

            Case "Embedded Microstrip 1E1B2A"
                GetStructureNumberByName = _EmbeddedMicrostrip1E1B2A.Structure_Number

            Case "Embedded Microstrip 2B1A"
                GetStructureNumberByName = _EmbeddedMicrostrip2B1A.Structure_Number

            Case "Embedded Microstrip 2B2A"
                GetStructureNumberByName = _EmbeddedMicrostrip2B2A.Structure_Number

            Case "Offset Coplanar Strips 1B1A"
                GetStructureNumberByName = _OffsetCoplanarStrips1B1A.Structure_Number

            Case "Offset Coplanar Strips 2B1A"
                GetStructureNumberByName = _OffsetCoplanarStrips2B1A.Structure_Number

            Case "Offset Coplanar Strips 1B2A"
                GetStructureNumberByName = _OffsetCoplanarStrips1B2A.Structure_Number

            Case "Offset Coplanar Strips 2B2A"
                GetStructureNumberByName = _OffsetCoplanarStrips2B2A.Structure_Number

            Case "Offset Coplanar Waveguide 1B1A"
                GetStructureNumberByName = _OffsetCoplanarWaveguide1B1A.Structure_Number

            Case "Offset Coplanar Waveguide 2B1A"
                GetStructureNumberByName = _OffsetCoplanarWaveguide2B1A.Structure_Number

            Case "Offset Coplanar Waveguide 1B2A"
                GetStructureNumberByName = _OffsetCoplanarWaveguide1B2A.Structure_Number

            Case "Offset Coplanar Waveguide 2B2A"
                GetStructureNumberByName = _OffsetCoplanarWaveguide2B2A.Structure_Number

            ' Offset Stripline differs from Edge Coupled Offset Stripline only by the prefix, and
            ' each label reads a different field. Dropping "Edge Coupled " from a name therefore
            ' changes which structure's number comes back.
            Case "Offset Stripline 1B1A"
                GetStructureNumberByName = _OffsetStripline1B1A.Structure_Number

            Case "Offset Stripline 1B2A"
                GetStructureNumberByName = _OffsetStripline1B2A.Structure_Number

            Case "Offset Stripline 2B1A"
                GetStructureNumberByName = _OffsetStripline2B1A.Structure_Number

            Case "Offset Stripline 2B2A"
                GetStructureNumberByName = _OffsetStripline2B2A.Structure_Number

            Case "Surface Coplanar Strips 1B"
                GetStructureNumberByName = _SurfaceCoplanarStrips1B.Structure_Number

            Case "Surface Coplanar Strips 2B"
                GetStructureNumberByName = _SurfaceCoplanarStrips2B.Structure_Number

            Case "Surface Coplanar Strips With Lower GND 1B"
                GetStructureNumberByName = _SurfaceCoplanarStripsWithGround1B.Structure_Number

            Case "Surface Coplanar Strips With Lower GND 2B"
                GetStructureNumberByName = _SurfaceCoplanarStripsWithGround2B.Structure_Number

            Case "Surface Coplanar Waveguide 1B"
                GetStructureNumberByName = _SurfaceCoplanarWaveguide1B.Structure_Number

            Case "Surface Coplanar Waveguide 2B"
                GetStructureNumberByName = _SurfaceCoplanarWaveguide2B.Structure_Number

            Case "Surface Coplanar Waveguide With Lower GND 1B"
                GetStructureNumberByName = _SurfaceCoplanarWaveguideWithGround1B.Structure_Number

            Case "Surface Coplanar Waveguide With Lower GND 2B"
                GetStructureNumberByName = _SurfaceCoplanarWaveguideWithGround2B.Structure_Number

            ' This is the last Case. A name that reaches End Select unmatched raises no error or
            ' message and gets only the 0 set at the top, so any reporting of unknown names has to
            ' happen in the caller.
            Case "Surface Microstrip 1B"
                GetStructureNumberByName = _SurfaceMicrostrip1B.Structure_Number

            Case "Surface Microstrip 2B"
                GetStructureNumberByName = _SurfaceMicrostrip2B.Structure_Number

        End Select

    End Function

End Class
