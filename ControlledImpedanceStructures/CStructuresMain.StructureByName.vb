Partial Public Class CStructuresMain

    ''' <summary>
    ''' Maps a display name to its stored geometry. The text must match exactly, with no trimming,
    ''' so a name with a leading or trailing space misses. A known name returns the field's current
    ''' value as is, and any other name returns the default built on the next line.
    ''' </summary>
    Public Function GetStructureByName(ByVal p_strStructureName As String) As CStructure
        ' This default is also the not-found result. Any name without a matching Case, including
        ' an empty string, gets this new geometry. Every miss builds a fresh object that is not
        ' kept in any field, so changes a caller makes to it are not seen by later lookups.
        Dim b As CStructure = New CStructure()
        ' Select Case compares the whole string and stops at the first matching Case, so a name
        ' listed twice resolves to its earlier entry. Comparison follows the project's Option
        ' Compare setting, which is case-sensitive under the default Binary mode. A Nothing
        ' argument compares equal to "", so it takes the not-found path rather than throwing.
        Select Case p_strStructureName
            Case "Broadside Stripline 2S"
                b = _BroadsideStripline2S
            Case "Broadside Stripline 3S"
                b = _BroadsideStripline3S
            Case "Coated Coplanar Strips 1B"
                b = _CoatedCoplanarStrips1B
            Case "Coated Coplanar Strips 2B"
                b = _CoatedCoplanarStrips2B
            ' Display names say "With Lower GND" where the field names say "WithGround". The 2B
            ' entry comes before 1B here, which is harmless because each name is distinct.
            Case "Coated Coplanar Strips With Lower GND 2B"
                b = _CoatedCoplanarStripsWithGround2B
            Case "Coated Coplanar Strips With Lower GND 1B"
                b = _CoatedCoplanarStripsWithGround1B
            Case "Coated Coplanar Waveguide 1B"
                b = _CoatedCoplanarWaveguide1B
            Case "Coated Coplanar Waveguide 2B"
                b = _CoatedCoplanarWaveguide2B
            Case "Coated Coplanar Waveguide With Lower GND 1B"
                b = _CoatedCoplanarWaveguideWithGround1B
            Case "Coated Coplanar Waveguide With Lower GND 2B"
                b = _CoatedCoplanarWaveguideWithGround2B
            Case "Coated Microstrip 1B"
                b = _CoatedMicrostrip1B
            Case "Coated Microstrip 2B"
                b = _CoatedMicrostrip2B
            Case "Diff Coated Coplanar Strips 1B"
                b = _DiffCoatedCoplanarStrips1B
            Case "Diff Coated Coplanar Strips 2B"
                b = _DiffCoatedCoplanarStrips2B
            Case "Diff Coated Coplanar Strips With Lower GND 1B"
                b = _DiffCoatedCoplanarStripsWithGround1B
            Case "Diff Coated Coplanar Strips With Lower GND 2B"
                b = _DiffCoatedCoplanarStripsWithGround2B
            Case "Diff Coated Coplanar Waveguide 1B"
                b = _DiffCoatedCoplanarWaveguide1B
            Case "Diff Coated Coplanar Waveguide 2B"
                b = _DiffCoatedCoplanarWaveguide2B
            Case "Diff Coated Coplanar Waveguide With Lower GND 1B"
                b = _DiffCoatedCoplanarWaveguideWithGround1B
            Case "Diff Coated Coplanar Waveguide With Lower GND 2B"
                b = _DiffCoatedCoplanarWaveguideWithGround2B
            Case "Diff Embedded Coplanar Strips 1B1A"
                b = _DiffEmbeddedCoplanarStrips1B1A
            Case "Diff Embedded Coplanar Strips 2B1A"
                b = _DiffEmbeddedCoplanarStrips2B1A
            Case "Diff Embedded Coplanar Strips With Lower GND 1B1A"
                b = _DiffEmbeddedCoplanarStripsWithGround1B1A
            Case "Diff Embedded Coplanar Strips With Lower GND 2B1A"
                b = _DiffEmbeddedCoplanarStripsWithGround2B1A
            Case "Diff Embedded Coplanar Waveguide 1B1A"
                b = _DiffEmbeddedCoplanarWaveguide1B1A
            Case "Diff Embedded Coplanar Waveguide 2B1A"
                b = _DiffEmbeddedCoplanarWaveguide2B1A
            Case "Diff Embedded Coplanar Waveguide With Lower GND 1B1A"
                b = _DiffEmbeddedCoplanarWaveguideWithGround1B1A
            Case "Diff Embedded Coplanar Waveguide With Lower GND 2B1A"
                b = _DiffEmbeddedCoplanarWaveguideWithGround2B1A
            Case "Diff Offset Coplanar Strips 1B1A"
                b = _DiffOffsetCoplanarStrips1B1A
            Case "Diff Offset Coplanar Strips 2B1A"
                b = _DiffOffsetCoplanarStrips2B1A
            ' This entry and the next are keyed by the digit text CStr makes from the integer and
            ' by the display name, so either "534" or "Diff Offset Coplanar Strips 1B2A" selects
            ' _DiffOffsetCoplanarStrips1B2A.
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarStrips1B2A), "Diff Offset Coplanar Strips 1B2A"
                b = _DiffOffsetCoplanarStrips1B2A
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarStrips2B2A), "Diff Offset Coplanar Strips 2B2A"
                b = _DiffOffsetCoplanarStrips2B2A
            Case "Diff Offset Coplanar Waveguide 1B1A"
                b = _DiffOffsetCoplanarWaveguide1B1A
            Case "Diff Offset Coplanar Waveguide 2B1A"
                b = _DiffOffsetCoplanarWaveguide2B1A
            ' As above, this pair is reached by the strings "334" and "335" and by the "Diff
            ' Offset Coplanar Waveguide ... 2A" display names.
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A), "Diff Offset Coplanar Waveguide 1B2A"
                b = _DiffOffsetCoplanarWaveguide1B2A
            Case CStr(eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A), "Diff Offset Coplanar Waveguide 2B2A"
                b = _DiffOffsetCoplanarWaveguide2B2A
            Case "Diff Surface Coplanar Strips 1B"
                b = _DiffSurfaceCoplanarStrips1B
            Case "Diff Surface Coplanar Strips 2B"
                b = _DiffSurfaceCoplanarStrips2B
            Case "Diff Surface Coplanar Strips With Lower GND 1B"
                b = _DiffSurfaceCoplanarStripsWithGround1B
            Case "Diff Surface Coplanar Strips With Lower GND 2B"
                b = _DiffSurfaceCoplanarStripsWithGround2B
            Case "Diff Surface Coplanar Waveguide 1B"
                b = _DiffSurfaceCoplanarWaveguide1B
            Case "Diff Surface Coplanar Waveguide 2B"
                b = _DiffSurfaceCoplanarWaveguide2B
            Case "Diff Surface Coplanar Waveguide With Lower GND 1B"
                b = _DiffSurfaceCoplanarWaveguideWithGround1B
            Case "Diff Surface Coplanar Waveguide With Lower GND 2B"
                b = _DiffSurfaceCoplanarWaveguideWithGround2B
            ' The display text is "MicroCoax" in both the name and the field, unlike the
            ' "Microstrip" entries around it, so it must be passed with that exact spelling.
            Case "Edge Coupled MicroCoax 1B1A"
                b = _EdgeCoupledMicroCoax1B1A
            Case "Edge Coupled Coated Microstrip 1B"
                b = _EdgeCoupledCoatedMicrostrip1B
            Case "Edge Coupled Coated Microstrip 2B"
                b = _EdgeCoupledCoatedMicrostrip2B
            Case "Edge Coupled Embedded Microstrip 1B1A"
                b = _EdgeCoupledEmbeddedMicrostrip1B1A
            Case "Edge Coupled Embedded Microstrip 1B1A1R"
                b = _EdgeCoupledEmbeddedMicrostrip1B1A1R
            Case "Edge Coupled Embedded Microstrip 1B2A"
                b = _EdgeCoupledEmbeddedMicrostrip1B2A
            Case "Edge Coupled Embedded Microstrip 1E1B2A"
                b = _EdgeCoupledEmbeddedMicrostrip1E1B2A
            Case "Edge Coupled Embedded Microstrip 2B1A"
                b = _EdgeCoupledEmbeddedMicrostrip2B1A
            Case "Edge Coupled Embedded Microstrip 2B1A1R"
                b = _EdgeCoupledEmbeddedMicrostrip2B1A1R
            Case "Edge Coupled Embedded Microstrip 2B2A"
                b = _EdgeCoupledEmbeddedMicrostrip2B2A
            Case "Edge Coupled Embedded Microstrip 2B2A1R"
                b = _EdgeCoupledEmbeddedMicrostrip2B2A1R
            Case "Edge Coupled Offset Stripline 1B1A"
                b = _EdgeCoupledOffsetStripline1B1A
            Case "Edge Coupled Offset Stripline 1B1A1R"
                b = _EdgeCoupledOffsetStripline1B1A1R
            Case "Edge Coupled Offset Stripline 1B2A"
                b = _EdgeCoupledOffsetStripline1B2A
            Case "Edge Coupled Offset Stripline 1B2A1R"
                b = _EdgeCoupledOffsetStripline1B2A1R
            Case "Edge Coupled Offset Stripline 2B1A"
                b = _EdgeCoupledOffsetStripline2B1A
            Case "Edge Coupled Offset Stripline 2B1A1R"
                b = _EdgeCoupledOffsetStripline2B1A1R
            Case "Edge Coupled Offset Stripline 2B2A"
                b = _EdgeCoupledOffsetStripline2B2A
            Case "Edge Coupled Surface Microstrip 1B"
                b = _EdgeCoupledSurfaceMicrostrip1B
            Case "Edge Coupled Surface Microstrip 2B"
                b = _EdgeCoupledSurfaceMicrostrip2B
            Case "Edge Coupled Embedded Microstrip 1B2A1R"
                b = _EdgeCoupledEmbeddedMicrostrip1B2A1R
            Case "Edge Coupled Embedded Microstrip 1E1B1A"
                b = _EdgeCoupledEmbeddedMicrostrip1E1B1A
            Case "Embedded Coplanar Strips 1B1A"
                b = _EmbeddedCoplanarStrips1B1A
            Case "Embedded Coplanar Strips 2B1A"
                b = _EmbeddedCoplanarStrips2B1A
            ' This name appears again further down, mapped to the same field. This earlier entry
            ' is the one that matches, so the two must be kept pointing at the same field or the
            ' later one has no effect.
            Case "Embedded Coplanar Strips With Lower GND 1B1A"
                b = _EmbeddedCoplanarStripsWithGround1B1A
            Case "Embedded Coplanar Strips With Lower GND 2B1A"
                b = _EmbeddedCoplanarStripsWithGround2B1A
            Case "Embedded Coplanar Waveguide 1B1A"
                b = _EmbeddedCoplanarWaveguide1B1A
            Case "Embedded Coplanar Waveguide 2B1A"
                b = _EmbeddedCoplanarWaveguide2B1A
            Case "Embedded Coplanar Waveguide With Lower GND 1B1A"
                b = _EmbeddedCoplanarWaveguideWithGround1B1A
            Case "Embedded Coplanar Waveguide With Lower GND 2B1A"
                b = _EmbeddedCoplanarWaveguideWithGround2B1A
            Case "Embedded Microstrip 1B1A"
                b = _EmbeddedMicrostrip1B1A
            Case "Embedded Microstrip 1B2A"
                b = _EmbeddedMicrostrip1B2A
            Case "Embedded Microstrip 1E1B1A"
                b = _EmbeddedMicrostrip1E1B1A
            Case "Embedded Microstrip 1E1B2A"
                b = _EmbeddedMicrostrip1E1B2A
            Case "Embedded Microstrip 2B1A"
                b = _EmbeddedMicrostrip2B1A
            Case "Embedded Microstrip 2B2A"
                b = _EmbeddedMicrostrip2B2A
            Case "Embedded Coplanar Strips With Lower GND 1B1A"
                b = _EmbeddedCoplanarStripsWithGround1B1A
            Case "Offset Coplanar Strips 1B1A"
                b = _OffsetCoplanarStrips1B1A
            Case "Offset Coplanar Strips 2B1A"
                b = _OffsetCoplanarStrips2B1A
            ' This pair is reached by the strings "434" and "435" and by the "Offset Coplanar
            ' Strips 1B2A" or "2B2A" display names.
            Case CStr(eSTRUCTURE.OffsetCoplanarStrips1B2A), "Offset Coplanar Strips 1B2A"
                b = _OffsetCoplanarStrips1B2A
            Case CStr(eSTRUCTURE.OffsetCoplanarStrips2B2A), "Offset Coplanar Strips 2B2A"
                b = _OffsetCoplanarStrips2B2A
            Case "Offset Coplanar Waveguide 1B1A"
                b = _OffsetCoplanarWaveguide1B1A
            Case "Offset Coplanar Waveguide 2B1A"
                b = _OffsetCoplanarWaveguide2B1A
            ' This pair is reached by the strings "234" and "235" and by the "Offset Coplanar
            ' Waveguide 1B2A" or "2B2A" display names.
            Case CStr(eSTRUCTURE.OffsetCoplanarWaveguide1B2A), "Offset Coplanar Waveguide 1B2A"
                b = _OffsetCoplanarWaveguide1B2A
            Case CStr(eSTRUCTURE.OffsetCoplanarWaveguide2B2A), "Offset Coplanar Waveguide 2B2A"
                b = _OffsetCoplanarWaveguide2B2A
            Case "Offset Stripline 1B1A"
                b = _OffsetStripline1B1A
            Case "Offset Stripline 1B2A"
                b = _OffsetStripline1B2A
            Case "Offset Stripline 2B1A"
                b = _OffsetStripline2B1A
            Case "Offset Stripline 2B2A"
                b = _OffsetStripline2B2A
            Case "Surface Coplanar Strips 1B"
                b = _SurfaceCoplanarStrips1B
            Case "Surface Coplanar Strips 2B"
                b = _SurfaceCoplanarStrips2B
            Case "Surface Coplanar Strips With Lower GND 1B"
                b = _SurfaceCoplanarStripsWithGround1B
            Case "Surface Coplanar Strips With Lower GND 2B"
                b = _SurfaceCoplanarStripsWithGround2B
            Case "Surface Coplanar Waveguide 1B"
                b = _SurfaceCoplanarWaveguide1B
            Case "Surface Coplanar Waveguide 2B"
                b = _SurfaceCoplanarWaveguide2B
            Case "Surface Coplanar Waveguide With Lower GND 1B"
                b = _SurfaceCoplanarWaveguideWithGround1B
            Case "Surface Coplanar Waveguide With Lower GND 2B"
                b = _SurfaceCoplanarWaveguideWithGround2B
            Case "Surface Microstrip 1B"
                b = _SurfaceMicrostrip1B
            Case "Surface Microstrip 2B"
                b = _SurfaceMicrostrip2B
        End Select
        ' There is one exit. b holds either the field chosen by the matching Case or the default
        ' from the start of the function.
        Return b
    End Function
End Class
