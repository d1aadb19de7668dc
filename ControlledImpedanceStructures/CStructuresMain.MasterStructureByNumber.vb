Imports System.Math

Partial Public Class CStructuresMain

    'Declare dims and instances for Structure Collection Class

    ''' <summary>
    ''' Returns the stored template for a numeric structure code. A recognised code returns whatever
    ''' the matching field holds when the call is made.
    ''' </summary>
    Public Function GetStructureByNumber_FromMasterColl(p_intStructureNumber As Integer) As CStructure
        '---------------------------------------------------------------------------------------------------
        'Purpose:       To return the structure corresponding to the input structure number
        Dim l_Structure As New CStructure
        ' Select Case takes the first matching Case, so the order of the Cases has no effect while
        ' every code is distinct. If a code were repeated, only its first Case would ever run and
        ' the later one would be unreachable.
        Select Case p_intStructureNumber
            ' 1132 and 1133 are the only four-digit codes. They have no single-ended counterpart
            ' in this table.
            Case eSTRUCTURE.BroadsideStripline2S : l_Structure = _BroadsideStripline2S
            ' The Integer argument is compared with the numeric value of each eSTRUCTURE member.
            ' The branch that matches replaces the default instance in l_Structure with the field
            ' that has the same name as the enum member plus a leading underscore. Keeping that
            ' name pairing on every row lets a maintainer check a row by eye: the member after
            ' eSTRUCTURE and the field after the equals sign should read the same apart from the
            ' underscore.
            Case eSTRUCTURE.BroadsideStripline3S : l_Structure = _BroadsideStripline3S
            ' The Coated Coplanar families come only in 1B and 2B forms with no A suffix, unlike
            ' the Embedded and Offset families further down. A new Coated variant needs a field,
            ' an enum member, a row here and a matching row in GetMasterStructureNameByNumber;
            ' leaving out any one of the four gives a default instance or an empty name for that
            ' code.
            Case eSTRUCTURE.CoatedCoplanarStrips1B : l_Structure = _CoatedCoplanarStrips1B
            Case eSTRUCTURE.CoatedCoplanarStrips2B : l_Structure = _CoatedCoplanarStrips2B
            ' 452 is listed before 451. This changes nothing because the two codes differ.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround2B : l_Structure = _CoatedCoplanarStripsWithGround2B
            ' To find a row quickly, search by member name rather than by where it ought to sit
            ' alphabetically. This 1B row follows its 2B partner, while the neighbouring pairs put
            ' 1B first.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround1B : l_Structure = _CoatedCoplanarStripsWithGround1B
            Case eSTRUCTURE.CoatedCoplanarWaveguide1B : l_Structure = _CoatedCoplanarWaveguide1B
            Case eSTRUCTURE.CoatedCoplanarWaveguide2B : l_Structure = _CoatedCoplanarWaveguide2B
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B : l_Structure = _CoatedCoplanarWaveguideWithGround1B
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B : l_Structure = _CoatedCoplanarWaveguideWithGround2B
            ' Coated Microstrip has Edge Coupled counterparts further down but no Diff
            ' counterpart. Every Diff family in this table is a coplanar strips or coplanar
            ' waveguide shape, so no microstrip or stripline shape can be reached through a Diff
            ' code.
            Case eSTRUCTURE.CoatedMicrostrip1B : l_Structure = _CoatedMicrostrip1B
            Case eSTRUCTURE.CoatedMicrostrip2B : l_Structure = _CoatedMicrostrip2B
            ' In the listed codes, each Diff variant is its single-ended code plus 100. For
            ' example, 851 becomes 951, 451 becomes 551 and 822 becomes 922. New pairs should keep
            ' this spacing so the two tables stay easy to cross-check.
            Case eSTRUCTURE.DiffCoatedCoplanarStrips1B : l_Structure = _DiffCoatedCoplanarStrips1B
            ' Each Diff Coated family repeats its single-ended Coated family's variant set
            ' exactly: strips and waveguide, with and without ground, in 1B and 2B forms. Nothing
            ' in this method checks that symmetry, so a Diff row added without its single-ended
            ' partner, or the reverse, goes unnoticed here.
            Case eSTRUCTURE.DiffCoatedCoplanarStrips2B : l_Structure = _DiffCoatedCoplanarStrips2B
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B : l_Structure = _DiffCoatedCoplanarStripsWithGround1B
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B : l_Structure = _DiffCoatedCoplanarStripsWithGround2B
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide1B : l_Structure = _DiffCoatedCoplanarWaveguide1B
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide2B : l_Structure = _DiffCoatedCoplanarWaveguide2B
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B : l_Structure = _DiffCoatedCoplanarWaveguideWithGround1B
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B : l_Structure = _DiffCoatedCoplanarWaveguideWithGround2B
            ' Diff Embedded rows carry only the 1A suffix in 1B1A and 2B1A forms, matching the
            ' single-ended Embedded Coplanar rows further down. The Diff Offset rows that follow
            ' add 2A forms as well, so these two families are not interchangeable when a new
            ' variant is added.
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A : l_Structure = _DiffEmbeddedCoplanarStrips1B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A : l_Structure = _DiffEmbeddedCoplanarStrips2B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A : l_Structure = _DiffEmbeddedCoplanarStripsWithGround1B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A : l_Structure = _DiffEmbeddedCoplanarStripsWithGround2B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A : l_Structure = _DiffEmbeddedCoplanarWaveguide1B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A : l_Structure = _DiffEmbeddedCoplanarWaveguide2B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A : l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround1B1A
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A : l_Structure = _DiffEmbeddedCoplanarWaveguideWithGround2B1A
            ' Each Offset Coplanar family has four rows, crossing 1B and 2B with 1A and 2A, while
            ' each Embedded Coplanar family above has two. A caller passing an Embedded code with
            ' a 2A suffix would find no row and receive the default instance.
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B1A : l_Structure = _DiffOffsetCoplanarStrips1B1A
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B1A : l_Structure = _DiffOffsetCoplanarStrips2B1A
            ' Within each Offset group the rows run 1B1A, 2B1A, 1B2A, 2B2A, so the B digit changes
            ' first and the A digit second. The single-ended Offset Coplanar rows and the name
            ' method follow the same order, which keeps the lists aligned when compared side by
            ' side.
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B2A : l_Structure = _DiffOffsetCoplanarStrips1B2A
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B2A : l_Structure = _DiffOffsetCoplanarStrips2B2A
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A : l_Structure = _DiffOffsetCoplanarWaveguide1B1A
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A : l_Structure = _DiffOffsetCoplanarWaveguide2B1A
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A : l_Structure = _DiffOffsetCoplanarWaveguide1B2A
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A : l_Structure = _DiffOffsetCoplanarWaveguide2B2A
            ' The Diff Surface families use the same eight-row pattern as the Diff Coated
            ' families: strips and waveguide, each with and without ground, in 1B and 2B. Surface
            ' and Coated rows differ only in the word after Diff, so when adding a row make sure
            ' the right family word is used.
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips1B : l_Structure = _DiffSurfaceCoplanarStrips1B
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips2B : l_Structure = _DiffSurfaceCoplanarStrips2B
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B : l_Structure = _DiffSurfaceCoplanarStripsWithGround1B
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B : l_Structure = _DiffSurfaceCoplanarStripsWithGround2B
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B : l_Structure = _DiffSurfaceCoplanarWaveguide1B
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B : l_Structure = _DiffSurfaceCoplanarWaveguide2B
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B : l_Structure = _DiffSurfaceCoplanarWaveguideWithGround1B
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B : l_Structure = _DiffSurfaceCoplanarWaveguideWithGround2B
            ' Each Edge Coupled code is the matching single-ended code plus 100. For example, 51
            ' becomes 151, 11 becomes 111 and 32 becomes 132. The 1R variants (127, 128, 129, 137,
            ' 138, 139, 194) have no single-ended counterpart here.
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B : l_Structure = _EdgeCoupledCoatedMicrostrip1B
            ' The Edge Coupled rows run through all three microstrip families (Coated, Embedded,
            ' Surface) and the Offset Stripline family. The non-Edge Coupled microstrip and
            ' stripline rows appear later in the list, so both places must be updated when a shape
            ' is added to one family.
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B : l_Structure = _EdgeCoupledCoatedMicrostrip2B
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A
            ' Rows ending in 1R exist for Edge Coupled Embedded Microstrip in 1B1A, 2B1A, 2B2A and
            ' 1B2A forms, and for Edge Coupled Offset Stripline in 1B1A, 1B2A and 2B1A forms.
            ' Neither method has an EdgeCoupledOffsetStripline2B2A1R row, so that combination
            ' falls through to the default instance.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B1A1R
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A
            ' 1E forms appear here, with 1E1B2A at this point and 1E1B1A near the end of the Edge
            ' Coupled group, and again in the single-ended Embedded Microstrip rows. No coplanar,
            ' Offset Stripline or Surface family has a 1E form.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A : l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B2A
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B1A1R
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R : l_Structure = _EdgeCoupledEmbeddedMicrostrip2B2A1R
            ' The Edge Coupled Offset Stripline group interleaves its 1R rows with the plain ones,
            ' so each plain form is followed directly by its 1R form. The 2B2A form is the only
            ' one here without a 1R row after it.
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A : l_Structure = _EdgeCoupledOffsetStripline1B1A
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R : l_Structure = _EdgeCoupledOffsetStripline1B1A1R
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A : l_Structure = _EdgeCoupledOffsetStripline1B2A
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R : l_Structure = _EdgeCoupledOffsetStripline1B2A1R
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A : l_Structure = _EdgeCoupledOffsetStripline2B1A
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R : l_Structure = _EdgeCoupledOffsetStripline2B1A1R
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B2A : l_Structure = _EdgeCoupledOffsetStripline2B2A
            ' The Edge Coupled Surface Microstrip pair has only 1B and 2B forms, mirroring the
            ' single-ended Surface Microstrip pair at the end of the list.
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B : l_Structure = _EdgeCoupledSurfaceMicrostrip1B
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B : l_Structure = _EdgeCoupledSurfaceMicrostrip2B
            ' These two Edge Coupled Embedded Microstrip rows come after the Surface rows instead
            ' of beside their siblings higher up. The name method places them in the same spot, so
            ' the two tables still line up row for row; keep them together if either is moved.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R : l_Structure = _EdgeCoupledEmbeddedMicrostrip1B2A1R
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A : l_Structure = _EdgeCoupledEmbeddedMicrostrip1E1B1A
            ' The single-ended Embedded Coplanar families have the same eight forms as the Diff
            ' Embedded ones: strips and waveguide, each with and without ground, in 1B1A and 2B1A.
            ' Adding a 2A form to one should prompt the same addition to the other.
            Case eSTRUCTURE.EmbeddedCoplanarStrips1B1A : l_Structure = _EmbeddedCoplanarStrips1B1A
            Case eSTRUCTURE.EmbeddedCoplanarStrips2B1A : l_Structure = _EmbeddedCoplanarStrips2B1A
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A : l_Structure = _EmbeddedCoplanarStripsWithGround1B1A
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A : l_Structure = _EmbeddedCoplanarStripsWithGround2B1A
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A : l_Structure = _EmbeddedCoplanarWaveguide1B1A
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A : l_Structure = _EmbeddedCoplanarWaveguide2B1A
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A : l_Structure = _EmbeddedCoplanarWaveguideWithGround1B1A
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A : l_Structure = _EmbeddedCoplanarWaveguideWithGround2B1A
            ' The Embedded Microstrip group has six rows: 1B1A, 1B2A, 1E1B1A, 1E1B2A, 2B1A and
            ' 2B2A. Unlike its Edge Coupled counterpart it has no 1R forms, so a single-ended
            ' Embedded Microstrip code ending in 1R does not exist in either method.
            Case eSTRUCTURE.EmbeddedMicrostrip1B1A : l_Structure = _EmbeddedMicrostrip1B1A
            Case eSTRUCTURE.EmbeddedMicrostrip1B2A : l_Structure = _EmbeddedMicrostrip1B2A
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B1A : l_Structure = _EmbeddedMicrostrip1E1B1A
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B2A : l_Structure = _EmbeddedMicrostrip1E1B2A
            Case eSTRUCTURE.EmbeddedMicrostrip2B1A : l_Structure = _EmbeddedMicrostrip2B1A
            Case eSTRUCTURE.EmbeddedMicrostrip2B2A : l_Structure = _EmbeddedMicrostrip2B2A
            Case eSTRUCTURE.OffsetCoplanarStrips1B1A : l_Structure = _OffsetCoplanarStrips1B1A
            Case eSTRUCTURE.OffsetCoplanarStrips2B1A : l_Structure = _OffsetCoplanarStrips2B1A
            Case eSTRUCTURE.OffsetCoplanarStrips1B2A : l_Structure = _OffsetCoplanarStrips1B2A
            Case eSTRUCTURE.OffsetCoplanarStrips2B2A : l_Structure = _OffsetCoplanarStrips2B2A
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B1A : l_Structure = _OffsetCoplanarWaveguide1B1A
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B1A : l_Structure = _OffsetCoplanarWaveguide2B1A
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B2A : l_Structure = _OffsetCoplanarWaveguide1B2A
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B2A : l_Structure = _OffsetCoplanarWaveguide2B2A
            ' Offset Stripline has four single-ended forms and lists them 1B1A, 1B2A, 2B1A, 2B2A.
            ' That is a different order from the Offset Coplanar groups just above, which list
            ' them 1B1A, 2B1A, 1B2A, 2B2A.
            Case eSTRUCTURE.OffsetStripline1B1A : l_Structure = _OffsetStripline1B1A
            Case eSTRUCTURE.OffsetStripline1B2A : l_Structure = _OffsetStripline1B2A
            Case eSTRUCTURE.OffsetStripline2B1A : l_Structure = _OffsetStripline2B1A
            Case eSTRUCTURE.OffsetStripline2B2A : l_Structure = _OffsetStripline2B2A
            Case eSTRUCTURE.SurfaceCoplanarStrips1B : l_Structure = _SurfaceCoplanarStrips1B
            Case eSTRUCTURE.SurfaceCoplanarStrips2B : l_Structure = _SurfaceCoplanarStrips2B
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround1B : l_Structure = _SurfaceCoplanarStripsWithGround1B
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround2B : l_Structure = _SurfaceCoplanarStripsWithGround2B
            Case eSTRUCTURE.SurfaceCoplanarWaveguide1B : l_Structure = _SurfaceCoplanarWaveguide1B
            Case eSTRUCTURE.SurfaceCoplanarWaveguide2B : l_Structure = _SurfaceCoplanarWaveguide2B
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B : l_Structure = _SurfaceCoplanarWaveguideWithGround1B
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B : l_Structure = _SurfaceCoplanarWaveguideWithGround2B
            ' These are the last rows. A new code can go anywhere in the list because the Cases
            ' are compared by value. Putting it in the same relative place in both methods keeps
            ' the template and name tables easy to compare.
            Case eSTRUCTURE.SurfaceMicrostrip1B : l_Structure = _SurfaceMicrostrip1B
            Case eSTRUCTURE.SurfaceMicrostrip2B : l_Structure = _SurfaceMicrostrip2B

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
    Public Function GetMasterStructureNameByNumber(p_intStructureNumber As Integer) As String
        '---------------------------------------------------------------------------------------------------
        'Purpose:       To return the master structure name given its number
        Dim l_MasterStructureName As String = ""
        ' Every code here should also appear in GetStructureByNumber_FromMasterColl. A code
        ' present in only one of the two methods gives either a name with no template or a
        ' template with an empty name.
        Select Case p_intStructureNumber
            ' Each display string is the enum member name split into words at its capital letters.
            ' The variant suffix, such as 2S or 1B1A, is kept as one final word. The With Ground
            ' families are the exception, and their strings must be typed out separately.
            Case eSTRUCTURE.BroadsideStripline2S : l_MasterStructureName = "Broadside Stripline 2S"
            Case eSTRUCTURE.BroadsideStripline3S : l_MasterStructureName = "Broadside Stripline 3S"
            Case eSTRUCTURE.CoatedCoplanarStrips1B : l_MasterStructureName = "Coated Coplanar Strips 1B"
            Case eSTRUCTURE.CoatedCoplanarStrips2B : l_MasterStructureName = "Coated Coplanar Strips 2B"
            ' The display text says "With Lower GND" where the field names say "WithGround". The
            ' names therefore cannot be built mechanically from the field names and must be kept
            ' by hand.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround2B : l_MasterStructureName = "Coated Coplanar Strips With Lower GND 2B"
            ' For example, CoatedCoplanarStripsWithGround1B becomes "Coated Coplanar Strips With
            ' Lower GND 1B". A search of the display text for "Ground" finds none of these rows,
            ' so search for "Lower GND" instead.
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround1B : l_MasterStructureName = "Coated Coplanar Strips With Lower GND 1B"
            Case eSTRUCTURE.CoatedCoplanarWaveguide1B : l_MasterStructureName = "Coated Coplanar Waveguide 1B"
            Case eSTRUCTURE.CoatedCoplanarWaveguide2B : l_MasterStructureName = "Coated Coplanar Waveguide 2B"
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B : l_MasterStructureName = "Coated Coplanar Waveguide With Lower GND 1B"
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B : l_MasterStructureName = "Coated Coplanar Waveguide With Lower GND 2B"
            Case eSTRUCTURE.CoatedMicrostrip1B : l_MasterStructureName = "Coated Microstrip 1B"
            Case eSTRUCTURE.CoatedMicrostrip2B : l_MasterStructureName = "Coated Microstrip 2B"
            ' Diff stays as its own leading word, "Diff", so each Diff name is its single-ended
            ' name with "Diff " in front. For example, "Coated Coplanar Strips 1B" becomes "Diff
            ' Coated Coplanar Strips 1B".
            Case eSTRUCTURE.DiffCoatedCoplanarStrips1B : l_MasterStructureName = "Diff Coated Coplanar Strips 1B"
            Case eSTRUCTURE.DiffCoatedCoplanarStrips2B : l_MasterStructureName = "Diff Coated Coplanar Strips 2B"
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B : l_MasterStructureName = "Diff Coated Coplanar Strips With Lower GND 1B"
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B : l_MasterStructureName = "Diff Coated Coplanar Strips With Lower GND 2B"
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide1B : l_MasterStructureName = "Diff Coated Coplanar Waveguide 1B"
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide2B : l_MasterStructureName = "Diff Coated Coplanar Waveguide 2B"
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B : l_MasterStructureName = "Diff Coated Coplanar Waveguide With Lower GND 1B"
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B : l_MasterStructureName = "Diff Coated Coplanar Waveguide With Lower GND 2B"
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A : l_MasterStructureName = "Diff Embedded Coplanar Strips 1B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A : l_MasterStructureName = "Diff Embedded Coplanar Strips 2B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A : l_MasterStructureName = "Diff Embedded Coplanar Strips With Lower GND 1B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A : l_MasterStructureName = "Diff Embedded Coplanar Strips With Lower GND 2B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A : l_MasterStructureName = "Diff Embedded Coplanar Waveguide 1B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A : l_MasterStructureName = "Diff Embedded Coplanar Waveguide 2B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A : l_MasterStructureName = "Diff Embedded Coplanar Waveguide With Lower GND 1B1A"
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A : l_MasterStructureName = "Diff Embedded Coplanar Waveguide With Lower GND 2B1A"
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B1A : l_MasterStructureName = "Diff Offset Coplanar Strips 1B1A"
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B1A : l_MasterStructureName = "Diff Offset Coplanar Strips 2B1A"
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B2A : l_MasterStructureName = "Diff Offset Coplanar Strips 1B2A"
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B2A : l_MasterStructureName = "Diff Offset Coplanar Strips 2B2A"
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A : l_MasterStructureName = "Diff Offset Coplanar Waveguide 1B1A"
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A : l_MasterStructureName = "Diff Offset Coplanar Waveguide 2B1A"
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A : l_MasterStructureName = "Diff Offset Coplanar Waveguide 1B2A"
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A : l_MasterStructureName = "Diff Offset Coplanar Waveguide 2B2A"
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips1B : l_MasterStructureName = "Diff Surface Coplanar Strips 1B"
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips2B : l_MasterStructureName = "Diff Surface Coplanar Strips 2B"
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B : l_MasterStructureName = "Diff Surface Coplanar Strips With Lower GND 1B"
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B : l_MasterStructureName = "Diff Surface Coplanar Strips With Lower GND 2B"
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B : l_MasterStructureName = "Diff Surface Coplanar Waveguide 1B"
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B : l_MasterStructureName = "Diff Surface Coplanar Waveguide 2B"
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B : l_MasterStructureName = "Diff Surface Coplanar Waveguide With Lower GND 1B"
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B : l_MasterStructureName = "Diff Surface Coplanar Waveguide With Lower GND 2B"
            ' EdgeCoupled is split into two words, "Edge Coupled". As with Diff, each Edge Coupled
            ' name is the matching single-ended name with that prefix added.
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B : l_MasterStructureName = "Edge Coupled Coated Microstrip 1B"
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B : l_MasterStructureName = "Edge Coupled Coated Microstrip 2B"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B1A"
            ' The 1R suffix is attached to the rest of the variant with no space, as in "1B1A1R".
            ' A name ending in 1R therefore has the same number of words as its plain form.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B1A1R"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B2A"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1E1B2A"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B1A"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B1A1R"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B2A"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R : l_MasterStructureName = "Edge Coupled Embedded Microstrip 2B2A1R"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A : l_MasterStructureName = "Edge Coupled Offset Stripline 1B1A"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R : l_MasterStructureName = "Edge Coupled Offset Stripline 1B1A1R"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A : l_MasterStructureName = "Edge Coupled Offset Stripline 1B2A"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R : l_MasterStructureName = "Edge Coupled Offset Stripline 1B2A1R"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A : l_MasterStructureName = "Edge Coupled Offset Stripline 2B1A"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R : l_MasterStructureName = "Edge Coupled Offset Stripline 2B1A1R"
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B2A : l_MasterStructureName = "Edge Coupled Offset Stripline 2B2A"
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B : l_MasterStructureName = "Edge Coupled Surface Microstrip 1B"
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B : l_MasterStructureName = "Edge Coupled Surface Microstrip 2B"
            ' These two rows sit after the Edge Coupled Surface rows, just as their template rows
            ' do. Moving only one of the pair would break the row-for-row alignment between the
            ' two methods.
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1B2A1R"
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A : l_MasterStructureName = "Edge Coupled Embedded Microstrip 1E1B1A"
            Case eSTRUCTURE.EmbeddedCoplanarStrips1B1A : l_MasterStructureName = "Embedded Coplanar Strips 1B1A"
            Case eSTRUCTURE.EmbeddedCoplanarStrips2B1A : l_MasterStructureName = "Embedded Coplanar Strips 2B1A"
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A : l_MasterStructureName = "Embedded Coplanar Strips With Lower GND 1B1A"
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A : l_MasterStructureName = "Embedded Coplanar Strips With Lower GND 2B1A"
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A : l_MasterStructureName = "Embedded Coplanar Waveguide 1B1A"
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A : l_MasterStructureName = "Embedded Coplanar Waveguide 2B1A"
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A : l_MasterStructureName = "Embedded Coplanar Waveguide With Lower GND 1B1A"
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A : l_MasterStructureName = "Embedded Coplanar Waveguide With Lower GND 2B1A"
            Case eSTRUCTURE.EmbeddedMicrostrip1B1A : l_MasterStructureName = "Embedded Microstrip 1B1A"
            Case eSTRUCTURE.EmbeddedMicrostrip1B2A : l_MasterStructureName = "Embedded Microstrip 1B2A"
            ' The 1E names keep the full suffix together, as in "1E1B1A". This follows the same
            ' single-suffix-word rule as every other row.
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B1A : l_MasterStructureName = "Embedded Microstrip 1E1B1A"
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B2A : l_MasterStructureName = "Embedded Microstrip 1E1B2A"
            Case eSTRUCTURE.EmbeddedMicrostrip2B1A : l_MasterStructureName = "Embedded Microstrip 2B1A"
            Case eSTRUCTURE.EmbeddedMicrostrip2B2A : l_MasterStructureName = "Embedded Microstrip 2B2A"
            Case eSTRUCTURE.OffsetCoplanarStrips1B1A : l_MasterStructureName = "Offset Coplanar Strips 1B1A"
            Case eSTRUCTURE.OffsetCoplanarStrips2B1A : l_MasterStructureName = "Offset Coplanar Strips 2B1A"
            Case eSTRUCTURE.OffsetCoplanarStrips1B2A : l_MasterStructureName = "Offset Coplanar Strips 1B2A"
            Case eSTRUCTURE.OffsetCoplanarStrips2B2A : l_MasterStructureName = "Offset Coplanar Strips 2B2A"
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B1A : l_MasterStructureName = "Offset Coplanar Waveguide 1B1A"
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B1A : l_MasterStructureName = "Offset Coplanar Waveguide 2B1A"
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B2A : l_MasterStructureName = "Offset Coplanar Waveguide 1B2A"
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B2A : l_MasterStructureName = "Offset Coplanar Waveguide 2B2A"
            ' The Offset Stripline names follow the template method's order of 1B1A, 1B2A, 2B1A,
            ' 2B2A. That order differs from the Offset Coplanar groups just above.
            Case eSTRUCTURE.OffsetStripline1B1A : l_MasterStructureName = "Offset Stripline 1B1A"
            Case eSTRUCTURE.OffsetStripline1B2A : l_MasterStructureName = "Offset Stripline 1B2A"
            Case eSTRUCTURE.OffsetStripline2B1A : l_MasterStructureName = "Offset Stripline 2B1A"
            Case eSTRUCTURE.OffsetStripline2B2A : l_MasterStructureName = "Offset Stripline 2B2A"
            Case eSTRUCTURE.SurfaceCoplanarStrips1B : l_MasterStructureName = "Surface Coplanar Strips 1B"
            Case eSTRUCTURE.SurfaceCoplanarStrips2B : l_MasterStructureName = "Surface Coplanar Strips 2B"
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround1B : l_MasterStructureName = "Surface Coplanar Strips With Lower GND 1B"
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround2B : l_MasterStructureName = "Surface Coplanar Strips With Lower GND 2B"
            Case eSTRUCTURE.SurfaceCoplanarWaveguide1B : l_MasterStructureName = "Surface Coplanar Waveguide 1B"
            Case eSTRUCTURE.SurfaceCoplanarWaveguide2B : l_MasterStructureName = "Surface Coplanar Waveguide 2B"
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B : l_MasterStructureName = "Surface Coplanar Waveguide With Lower GND 1B"
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B : l_MasterStructureName = "Surface Coplanar Waveguide With Lower GND 2B"
            ' Both methods list the same 101 codes in the same order. Every recognised code gets a
            ' non-empty name here, so an empty result from this method reliably marks an unknown
            ' code. The template method returns an instance even for unknown codes and cannot be
            ' used that way.
            Case eSTRUCTURE.SurfaceMicrostrip1B : l_MasterStructureName = "Surface Microstrip 1B"
            Case eSTRUCTURE.SurfaceMicrostrip2B : l_MasterStructureName = "Surface Microstrip 2B"

        End Select
        ' An unknown code returns the empty string set at the declaration. No exception is raised,
        ' so callers see an empty name rather than an error.
        GetMasterStructureNameByNumber = l_MasterStructureName
    End Function
End Class
