Imports System.Math

Partial Public Class CStructuresMain

    'Declare dims and instances for Structure Collection Class

    ''' <summary>
    ''' Returns the stored template for a numeric structure code. A recognised code returns whatever
    ''' the matching field holds when the call is made.
    ''' </summary>
    Public Function GetStructureByNumber_FromMasterColl(p_strStructureNumber As Integer) As CStructure
        '---------------------------------------------------------------------------------------------------
        'Purpose:       To return the structure corresponding to the input structure number
        Dim l_Structure As New CStructure
        ' Select Case takes the first matching Case, so the order of the Cases has no effect while
        ' every code is distinct. If a code were repeated, only its first Case would ever run and
        ' the later one would be unreachable.
        Select Case p_strStructureNumber
            ' 1132 and 1133 are the only four-digit codes. They have no single-ended counterpart
            ' in this table.
            Case 1132 : l_Structure = _BroadsideStripline2S
            Case 1133 : l_Structure = _BroadsideStripline3S
            Case 851 : l_Structure = _CoatedCoplanarStrips1B
            Case 852 : l_Structure = _CoatedCoplanarStrips2B
            ' 452 is listed before 451. This changes nothing because the two codes differ.
            Case 452 : l_Structure = _CoatedCoplanarStripsWithGround2B
            Case 451 : l_Structure = _CoatedCoplanarStripsWithGround1B
            Case 651 : l_Structure = _CoatedCoplanarWaveguide1B
            Case 652 : l_Structure = _CoatedCoplanarWaveguide2B
            Case 251 : l_Structure = _CoatedCoplanarWaveguideWithGround1B
            Case 252 : l_Structure = _CoatedCoplanarWaveguideWithGround2B
            Case 51 : l_Structure = _CoatedMicrostrip1B
            Case 52 : l_Structure = _CoatedMicrostrip2B
            ' In the listed codes, each Diff variant is its single-ended code plus 100. For
            ' example, 851 becomes 951, 451 becomes 551 and 822 becomes 922. New pairs should keep
            ' this spacing so the two tables stay easy to cross-check.
            Case 951 : l_Structure = _DiffCoatedCoplanarStrips1B
            Case 952 : l_Structure = _DiffCoatedCoplanarStrips2B
            Case 551 : l_Structure = _DiffCoatedCoplanarStripsWithGround1B
            Case 552 : l_Structure = _DiffCoatedCoplanarStripsWithGround2B
            Case 751 : l_Structure = _DiffCoatedCoplanarWaveguide1B
            Case 752 : l_Structure = _DiffCoatedCoplanarWaveguide2B
            Case 351 : l_Structure = _DiffCoatedCoplanarWaveguideWithGround1B
            Case 352 : l_Structure = _DiffCoatedCoplanarWaveguideWithGround2B
            Case 922 : l_Structure = _DiffEmbeddedCoplanarStrips1B1A
            Case 923 : l_Structure = _DiffEmbeddedCoplanarStrips2B1A
            Case 522 : l_Structure = _DiffEmbeddedCoplanarStripsWithGround1B1A
            Case 523 : l_Structure = _DiffEmbeddedCoplanarStripsWithGround2B1A
            Case 722 : l_Structure = _DiffEmbeddedCoplanarWaveguide1B1A
            Case 723 : l_Structure = _DiffEmbeddedCoplanarWaveguide2B1A
            Case 322 : l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround1B1A
            Case 323 : l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround2B1A
            Case 532 : l_Structure = _DiffOffsetCoplanarStrips1B1A
            Case 533 : l_Structure = _DiffOffsetCoplanarStrips2B1A
            Case 534 : l_Structure = _DiffOffsetCoplanarStrips1B2A
            Case 535 : l_Structure = _DiffOffsetCoplanarStrips2B2A
            Case 332 : l_Structure = _DiffOffsetCoplanarWaveguide1B1A
            Case 333 : l_Structure = _DiffOffsetCoplanarWaveguide2B1A
            Case 334 : l_Structure = _DiffOffsetCoplanarWaveguide1B2A
            Case 335 : l_Structure = _DiffOffsetCoplanarWaveguide2B2A
            Case 911 : l_Structure = _DiffSurfaceCoplanarStrips1B
            Case 912 : l_Structure = _DiffSurfaceCoplanarStrips2B
            Case 511 : l_Structure = _DiffSurfaceCoplanarStripsWithGround1B
            Case 512 : l_Structure = _DiffSurfaceCoplanarStripsWithGround2B
            Case 711 : l_Structure = _DiffSurfaceCoplanarWaveguide1B
            Case 712 : l_Structure = _DiffSurfaceCoplanarWaveguide2B
            Case 311 : l_Structure = _DiffSurfaceCoplanarWaveguideWithGround1B
            Case 312 : l_Structure = _DiffSurfaceCoplanarWaveguideWithGround2B
            ' Each Edge Coupled code is the matching single-ended code plus 100. For example, 51
            ' becomes 151, 11 becomes 111 and 32 becomes 132. The 1R variants (127, 128, 129, 137,
            ' 138, 139, 194) have no single-ended counterpart here.
            Case 151 : l_Structure = _EdgeCoupledCoatedMicrostrip1B
            Case 152 : l_Structure = _EdgeCoupledCoatedMicrostrip2B
            Case 122 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A
            Case 128 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A1R
            Case 125 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A
            Case 165 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B2A
            Case 123 : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A
            Case 129 : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A1R
            Case 124 : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A
            Case 194 : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A1R
            Case 132 : l_Structure = _EdgeCoupledOffsetStripline1B1A
            Case 137 : l_Structure = _EdgeCoupledOffsetStripline1B1A1R
            Case 135 : l_Structure = _EdgeCoupledOffsetStripline1B2A
            Case 139 : l_Structure = _EdgeCoupledOffsetStripline1B2A1R
            Case 133 : l_Structure = _EdgeCoupledOffsetStripline2B1A
            Case 138 : l_Structure = _EdgeCoupledOffsetStripline2B1A1R
            Case 134 : l_Structure = _EdgeCoupledOffsetStripline2B2A
            Case 111 : l_Structure = _EdgeCoupledSurfaceMicrostrip1B
            Case 112 : l_Structure = _EdgeCoupledSurfaceMicrostrip2B
            Case 127 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A1R
            Case 164 : l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B1A
            Case 822 : l_Structure = _EmbeddedCoplanarStrips1B1A
            Case 823 : l_Structure = _EmbeddedCoplanarStrips2B1A
            Case 422 : l_Structure = _EmbeddedCoplanarStripsWithGround1B1A
            Case 423 : l_Structure = _EmbeddedCoplanarStripsWithGround2B1A
            Case 622 : l_Structure = _EmbeddedCoplanarWaveguide1B1A
            Case 623 : l_Structure = _EmbeddedCoplanarWaveguide2B1A
            Case 222 : l_Structure = _EmbeddedCoplanarWaveguideWithGround1B1A
            Case 223 : l_Structure = _EmbeddedCoplanarWaveguideWithGround2B1A
            Case 22 : l_Structure = _EmbeddedMicrostrip1B1A
            Case 25 : l_Structure = _EmbeddedMicrostrip1B2A
            Case 64 : l_Structure = _EmbeddedMicrostrip1E1B1A
            Case 65 : l_Structure = _EmbeddedMicrostrip1E1B2A
            Case 23 : l_Structure = _EmbeddedMicrostrip2B1A
            Case 24 : l_Structure = _EmbeddedMicrostrip2B2A
            Case 432 : l_Structure = _OffsetCoplanarStrips1B1A
            Case 433 : l_Structure = _OffsetCoplanarStrips2B1A
            Case 434 : l_Structure = _OffsetCoplanarStrips1B2A
            Case 435 : l_Structure = _OffsetCoplanarStrips2B2A
            Case 232 : l_Structure = _OffsetCoplanarWaveguide1B1A
            Case 233 : l_Structure = _OffsetCoplanarWaveguide2B1A
            Case 234 : l_Structure = _OffsetCoplanarWaveguide1B2A
            Case 235 : l_Structure = _OffsetCoplanarWaveguide2B2A
            Case 32 : l_Structure = _OffsetStripline1B1A
            Case 35 : l_Structure = _OffsetStripline1B2A
            Case 33 : l_Structure = _OffsetStripline2B1A
            Case 34 : l_Structure = _OffsetStripline2B2A
            Case 811 : l_Structure = _SurfaceCoplanarStrips1B
            Case 812 : l_Structure = _SurfaceCoplanarStrips2B
            Case 411 : l_Structure = _SurfaceCoplanarStripsWithGround1B
            Case 412 : l_Structure = _SurfaceCoplanarStripsWithGround2B
            Case 611 : l_Structure = _SurfaceCoplanarWaveguide1B
            Case 612 : l_Structure = _SurfaceCoplanarWaveguide2B
            Case 211 : l_Structure = _SurfaceCoplanarWaveguideWithGround1B
            Case 212 : l_Structure = _SurfaceCoplanarWaveguideWithGround2B
            Case 11 : l_Structure = _SurfaceMicrostrip1B
            Case 12 : l_Structure = _SurfaceMicrostrip2B

        End Select
        ' An unknown code returns the new default instance created at the declaration, not a
        ' stored template. A result that is not Nothing therefore does not prove the code was
        ' recognised.
        GetStructureByNumber_FromMasterColl = l_Structure
    End Function

    ''' <summary>
    ''' Returns the display name for a numeric structure code. It must list the same codes as
    ''' GetStructureByNumber_FromMasterColl, so that a template and its name always come from the
    ''' same number.
    ''' </summary>
    Public Function GetMasterStructureNameByNumber(p_strStructureNumber As Integer) As String
        '---------------------------------------------------------------------------------------------------
        'Purpose:       To return the master structure name given its number
        Dim l_MasterStructureName As String = ""
        ' Every code here should also appear in GetStructureByNumber_FromMasterColl. A code
        ' present in only one of the two methods gives either a name with no template or a
        ' template with an empty name.
        Select Case p_strStructureNumber
            Case 1132 : l_MasterStructureName = "Broadside Stripline 2S"
            Case 1133 : l_MasterStructureName = "Broadside Stripline 3S"
            Case 851 : l_MasterStructureName = "Coated Coplanar Strips 1B"
            Case 852 : l_MasterStructureName = "Coated Coplanar Strips 2B"
            ' The display text says "With Lower GND" where the field names say "WithGround". The
            ' names therefore cannot be built mechanically from the field names and must be kept
            ' by hand.
            Case 452 : l_MasterStructureName = "Coated Coplanar Strips With Lower GND 2B"
            Case 451 : l_MasterStructureName = "Coated Coplanar Strips With Lower GND 1B"
            Case 651 : l_MasterStructureName = "Coated Coplanar Waveguide 1B"
            Case 652 : l_MasterStructureName = "Coated Coplanar Waveguide 2B"
            Case 251 : l_MasterStructureName = "Coated Coplanar Waveguide With Lower GND 1B"
            Case 252 : l_MasterStructureName = "Coated Coplanar Waveguide With Lower GND 2B"
            Case 51 : l_MasterStructureName = "Coated Microstrip 1B"
            Case 52 : l_MasterStructureName = "Coated Microstrip 2B"
            Case 951 : l_MasterStructureName = "Diff Coated Coplanar Strips 1B"
            Case 952 : l_MasterStructureName = "Diff Coated Coplanar Strips 2B"
            Case 551 : l_MasterStructureName = "Diff Coated Coplanar Strips With Lower GND 1B"
            Case 552 : l_MasterStructureName = "Diff Coated Coplanar Strips With Lower GND 2B"
            Case 751 : l_MasterStructureName = "Diff Coated Coplanar Waveguide 1B"
            Case 752 : l_MasterStructureName = "Diff Coated Coplanar Waveguide 2B"
            Case 351 : l_MasterStructureName = "Diff Coated Coplanar Waveguide With Lower GND 1B"
            Case 352 : l_MasterStructureName = "Diff Coated Coplanar Waveguide With Lower GND 2B"
            Case 922 : l_MasterStructureName = "Diff Embedded Coplanar Strips 1B1A"
            Case 923 : l_MasterStructureName = "Diff Embedded Coplanar Strips 2B1A"
            Case 522 : l_MasterStructureName = "Diff Embedded Coplanar Strips With Lower GND 1B1A"
            Case 523 : l_MasterStructureName = "Diff Embedded Coplanar Strips With Lower GND 2B1A"
            Case 722 : l_MasterStructureName = "Diff Embedded Coplanar Waveguide 1B1A"
            Case 723 : l_MasterStructureName = "Diff Embedded Coplanar Waveguide 2B1A"
            Case 322 : l_MasterStructureName = "Diff Embedded Coplanar Waveguide With Lower GND 1B1A"
            Case 323 : l_MasterStructureName = "Diff Embedded Coplanar Waveguide With Lower GND 2B1A"
            Case 532 : l_MasterStructureName = "Diff Offset Coplanar Strips 1B1A"
            Case 533 : l_MasterStructureName = "Diff Offset Coplanar Strips 2B1A"
            Case 534 : l_MasterStructureName = "Diff Offset Coplanar Strips 1B2A"
            Case 535 : l_MasterStructureName = "Diff Offset Coplanar Strips 2B2A"
            Case 332 : l_MasterStructureName = "Diff Offset Coplanar Waveguide 1B1A"
            Case 333 : l_MasterStructureName = "Diff Offset Coplanar Waveguide 2B1A"
            Case 334 : l_MasterStructureName = "Diff Offset Coplanar Waveguide 1B2A"
            Case 335 : l_MasterStructureName = "Diff Offset Coplanar Waveguide 2B2A"
            Case 911 : l_MasterStructureName = "Diff Surface Coplanar Strips 1B"
            Case 912 : l_MasterStructureName = "Diff Surface Coplanar Strips 2B"
            Case 511 : l_MasterStructureName = "Diff Surface Coplanar Strips With Lower GND 1B"
            Case 512 : l_MasterStructureName = "Diff Surface Coplanar Strips With Lower GND 2B"
            Case 711 : l_MasterStructureName = "Diff Surface Coplanar Waveguide 1B"
            Case 712 : l_MasterStructureName = "Diff Surface Coplanar Waveguide 2B"
            Case 311 : l_MasterStructureName = "Diff Surface Coplanar Waveguide With Lower GND 1B"
            Case 312 : l_MasterStructureName = "Diff Surface Coplanar Waveguide With Lower GND 2B"
            Case 151 : l_MasterStructureName = "Edge Coupled Coated Microstrip 1B"
            Case 152 : l_MasterStructureName = "Edge Coupled Coated Microstrip 2B"
            Case 122 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B1A"
            Case 128 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B1A1R"
            Case 125 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B2A"
            Case 165 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1E1B2A"
            Case 123 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B1A"
            Case 129 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B1A1R"
            Case 124 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B2A"
            Case 194 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B2A1R"
            Case 132 : l_MasterStructureName = "Edge Coupled Offset Stripline 1B1A"
            Case 137 : l_MasterStructureName = "Edge Coupled Offset Stripline 1B1A1R"
            Case 135 : l_MasterStructureName = "Edge Coupled Offset Stripline 1B2A"
            Case 139 : l_MasterStructureName = "Edge Coupled Offset Stripline 1B2A1R"
            Case 133 : l_MasterStructureName = "Edge Coupled Offset Stripline 2B1A"
            Case 138 : l_MasterStructureName = "Edge Coupled Offset Stripline 2B1A1R"
            Case 134 : l_MasterStructureName = "Edge Coupled Offset Stripline 2B2A"
            Case 111 : l_MasterStructureName = "Edge Coupled Surface Microstrip 1B"
            Case 112 : l_MasterStructureName = "Edge Coupled Surface Microstrip 2B"
            Case 127 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B2A1R"
            Case 164 : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1E1B1A"
            Case 822 : l_MasterStructureName = "Embedded Coplanar Strips 1B1A"
            Case 823 : l_MasterStructureName = "Embedded Coplanar Strips 2B1A"
            Case 422 : l_MasterStructureName = "Embedded Coplanar Strips With Lower GND 1B1A"
            Case 423 : l_MasterStructureName = "Embedded Coplanar Strips With Lower GND 2B1A"
            Case 622 : l_MasterStructureName = "Embedded Coplanar Waveguide 1B1A"
            Case 623 : l_MasterStructureName = "Embedded Coplanar Waveguide 2B1A"
            Case 222 : l_MasterStructureName = "Embedded Coplanar Waveguide With Lower GND 1B1A"
            Case 223 : l_MasterStructureName = "Embedded Coplanar Waveguide With Lower GND 2B1A"
            Case 22 : l_MasterStructureName = "Embedded Microstrip 1B1A"
            Case 25 : l_MasterStructureName = "Embedded Microstrip 1B2A"
            Case 64 : l_MasterStructureName = "Embedded Microstrip 1E1B1A"
            Case 65 : l_MasterStructureName = "Embedded Microstrip 1E1B2A"
            Case 23 : l_MasterStructureName = "Embedded Microstrip 2B1A"
            Case 24 : l_MasterStructureName = "Embedded Microstrip 2B2A"
            Case 432 : l_MasterStructureName = "Offset Coplanar Strips 1B1A"
            Case 433 : l_MasterStructureName = "Offset Coplanar Strips 2B1A"
            Case 434 : l_MasterStructureName = "Offset Coplanar Strips 1B2A"
            Case 435 : l_MasterStructureName = "Offset Coplanar Strips 2B2A"
            Case 232 : l_MasterStructureName = "Offset Coplanar Waveguide 1B1A"
            Case 233 : l_MasterStructureName = "Offset Coplanar Waveguide 2B1A"
            Case 234 : l_MasterStructureName = "Offset Coplanar Waveguide 1B2A"
            Case 235 : l_MasterStructureName = "Offset Coplanar Waveguide 2B2A"
            Case 32 : l_MasterStructureName = "Offset Stripline 1B1A"
            Case 35 : l_MasterStructureName = "Offset Stripline 1B2A"
            Case 33 : l_MasterStructureName = "Offset Stripline 2B1A"
            Case 34 : l_MasterStructureName = "Offset Stripline 2B2A"
            Case 811 : l_MasterStructureName = "Surface Coplanar Strips 1B"
            Case 812 : l_MasterStructureName = "Surface Coplanar Strips 2B"
            Case 411 : l_MasterStructureName = "Surface Coplanar Strips With Lower GND 1B"
            Case 412 : l_MasterStructureName = "Surface Coplanar Strips With Lower GND 2B"
            Case 611 : l_MasterStructureName = "Surface Coplanar Waveguide 1B"
            Case 612 : l_MasterStructureName = "Surface Coplanar Waveguide 2B"
            Case 211 : l_MasterStructureName = "Surface Coplanar Waveguide With Lower GND 1B"
            Case 212 : l_MasterStructureName = "Surface Coplanar Waveguide With Lower GND 2B"
            Case 11 : l_MasterStructureName = "Surface Microstrip 1B"
            Case 12 : l_MasterStructureName = "Surface Microstrip 2B"

        End Select
        ' An unknown code returns the empty string set at the declaration. No exception is raised,
        ' so callers see an empty name rather than an error.
        GetMasterStructureNameByNumber = l_MasterStructureName
    End Function
End Class
