Imports System.Math

Imports ControlledImpedanceStructures.MConstants


Partial Public Class CStructuresMain

#Region "Structure Types"

#End Region

    ''' <summary>
    ''' Gives each structure field declared above its main type, which decides how impedance
    ''' calculations treat that geometry. Each field must already hold an instance when this runs. A
    ''' field still at Nothing throws on the property set, and every assignment after it is then
    ''' skipped.
    ''' </summary>
    Private Sub SetStructureType()
        ' The 1B and 2B variants of one geometry always share a main type, so the suffix does not
        ' change the category. Surface maps to the _Surf types and Coated maps to the _Coat types.
        _SurfaceMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Surf
        ' SetStructureDisplayType later turns SingleEnded_Surf into the Surface display type, the
        ' same one Differential_Surf gets. These two microstrips and the edge-coupled surface pair
        ' below therefore share one display group and are told apart only by main type.
        _SurfaceMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Surf
        ' SingleEnded_Coat is read back in SetStructureDisplayType as Coated. It is neither a
        ' coplanar strips type nor a coplanar waveguide type, so the parameter defaults leave G1
        ' and D1 at the UNUSED value for both coated microstrips.
        _CoatedMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Coat
        _CoatedMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Coat

        ' The 1E variants take the same SingleEnded_Embedded type as the plain embedded ones.
        _EmbeddedMicrostrip1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        ' All six embedded microstrip variants end up with the Embedded_Microstrip display type
        ' and the same parameter defaults. The set-up in this file therefore treats them alike
        ' apart from the Structure_Number and Structure_Name that come from their own eSTRUCTURE
        ' values in StructureNumberTable.
        _EmbeddedMicrostrip1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip1E1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        ' The 1E variants are paired with their own eSTRUCTURE values in StructureNumberTable, so
        ' they keep a separate number and name even though their main type matches the plain
        ' embedded microstrips.
        _EmbeddedMicrostrip1E1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded

        ' Offset stripline takes the _Offset category, and the 1A and 2A variants are not told
        ' apart here.
        _OffsetStripline1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        ' These four share SingleEnded_Offset, which the display step maps to Offset_Stripline.
        ' The same display type is given to the edge-coupled offset striplines further down.
        _OffsetStripline1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        _OffsetStripline2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        _OffsetStripline2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset

        ' Edge-coupled pairs use the plain Differential_ types, not the DifferentialCoplanar ones.
        ' Those are kept for the Diff-prefixed coplanar structures further down.
        _EdgeCoupledSurfaceMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Surf
        ' Differential_Surf shares the Surface display type with SingleEnded_Surf, so single-ended
        ' and edge-coupled surface microstrips land in one display group. Neither type passes the
        ' coplanar tests, so G1 and D1 stay UNUSED.
        _EdgeCoupledSurfaceMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Surf
        ' Differential_Coat pairs with SingleEnded_Coat in the display step, giving the Coated
        ' display type to both edge-coupled coated variants.
        _EdgeCoupledCoatedMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Coat
        _EdgeCoupledCoatedMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Coat
        ' Variants ending in 1R or starting with 1E share Differential_Embedded with the base
        ' variants. The last two lines of this group belong to it even though their fields are
        ' declared apart from the rest.
        _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        ' This 1R variant gets the same main type as _EdgeCoupledEmbeddedMicrostrip1B1A on the
        ' line above. It therefore also gets the same display type and the same S1, G1 and D1
        ' defaults.
        _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        ' These two are also the last edge-coupled embedded entries in StructureNumberTable, after
        ' the edge-coupled surface microstrips. AddStructuresToMasterCollection follows the table,
        ' so they sit at that later position in the master list.
        _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded

        ' Every edge-coupled offset stripline variant, with or without 1R, maps to
        ' Differential_Offset.
        _EdgeCoupledOffsetStripline1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        ' Differential_Offset maps to Offset_Stripline in the display step, the same display type
        ' as the single-ended offset striplines. The 1R and plain variants share it as well.
        _EdgeCoupledOffsetStripline1B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline1B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset

        ' Coplanar strips without the Diff prefix take the SingleEndedCoplanarStrips types, split
        ' by Surf, Coat, Embedded and Offset.
        _SurfaceCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf
        ' SingleEndedCoplanarStrips_Surf is one of the fourteen types IsTypeAnyCoplanarStrips
        ' accepts. These structures therefore get the real G1 and D1 defaults rather than the
        ' UNUSED value.
        _SurfaceCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf
        ' The coated strips follow the same rule as the surface strips above: their type passes
        ' IsTypeAnyCoplanarStrips, so G1 and D1 both receive defaults.
        _CoatedCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat
        _CoatedCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat

        ' Names containing WithGround map to the _wLGND form of the same type. A WithGround
        ' structure given the plain type would fall into the same category as the structure
        ' without WithGround in its name.
        _SurfaceCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND
        ' Worked case: _SurfaceCoplanarStripsWithGround1B gets
        ' SingleEndedCoplanarStrips_Surf_wLGND, which the display step turns into
        ' Surface_Coplanar_Strips_With_Gnd. By contrast, _SurfaceCoplanarStrips1B gets
        ' Surface_Coplanar_Strips.
        _SurfaceCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND
        ' Coat_wLGND is also in the IsTypeAnyCoplanarStrips list, so the with-ground forms get the
        ' same G1 and D1 defaults as the plain coplanar strips.
        _CoatedCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND
        _CoatedCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND

        ' Both embedded coplanar strip variants end in 1A and share
        ' SingleEndedCoplanarStrips_Embedded, which the display step maps to
        ' Embedded_Coplanar_Strips.
        _EmbeddedCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded
        _EmbeddedCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded

        ' The _Embedded_wLGND type keeps these apart from the two lines above. It gives them the
        ' Embedded_Coplanar_Strips_With_Gnd display type.
        _EmbeddedCoplanarStripsWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND
        _EmbeddedCoplanarStripsWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND

        ' The offset variants 1B1A, 2B1A, 1B2A and 2B2A all share one type.
        _OffsetCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        ' SingleEndedCoplanarStrips_Offset is the last single-ended entry in
        ' IsTypeAnyCoplanarStrips, and the display step maps it to Offset_Coplanar_Strips.
        _OffsetCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        _OffsetCoplanarStrips1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        _OffsetCoplanarStrips2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset

        ' The Diff prefix on coplanar strips selects the DifferentialCoplanarStrips types. They
        ' keep the same Surf, Coat, Embedded, Offset and _wLGND split as the single-ended ones
        ' above.
        _DiffSurfaceCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
        ' The single-ended and Diff forms of one coplanar type end up with the same display type.
        ' For example, DifferentialCoplanarStrips_Surf and SingleEndedCoplanarStrips_Surf both
        ' give Surface_Coplanar_Strips, so only Structure_MainType keeps them apart.
        _DiffSurfaceCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
        _DiffCoatedCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat
        _DiffCoatedCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat

        ' As with the single-ended strips, the _wLGND main type is what selects the _With_Gnd
        ' display type for these differential surface strips.
        _DiffSurfaceCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND
        _DiffSurfaceCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND
        _DiffCoatedCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND
        _DiffCoatedCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND

        ' DifferentialCoplanarStrips_Embedded is in the IsTypeAnyCoplanarStrips list, so these
        ' differential structures receive the G1 and D1 defaults as well as whatever S1 their type
        ' earns.
        _DiffEmbeddedCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded
        _DiffEmbeddedCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded

        _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND
        _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND

        ' All four differential offset strip variants share one main type and, through it, the
        ' Offset_Coplanar_Strips display type.
        _DiffOffsetCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset

        ' Coplanar waveguides follow the same scheme as coplanar strips but use the
        ' CoplanarWaveguide types. Giving a waveguide a strips type, or the reverse, puts the
        ' structure in the other category.
        _SurfaceCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf
        ' IsTypeAnyCoplanarWaveguide accepts SingleEndedCoplanarWaveguide_Surf, so D1 gets its
        ' default. IsTypeAnyCoplanarStrips rejects it, so G1 stays at the UNUSED value.
        _SurfaceCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf
        _CoatedCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat
        _CoatedCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat

        ' The with-ground waveguide types give the _With_Gnd display types. Their G1 and D1
        ' defaults match the plain waveguides, since both forms are in the waveguide list only.
        _SurfaceCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND
        _SurfaceCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND
        _CoatedCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND
        _CoatedCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND

        ' SingleEndedCoplanarWaveguide_Embedded maps to Embedded_Coplanar_WG in the display step.
        _EmbeddedCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded
        _EmbeddedCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded

        _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND
        _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND

        ' The four offset waveguide variants share SingleEndedCoplanarWaveguide_Offset, which
        ' gives the Offset_Coplanar_WG display type.
        _OffsetCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset

        ' Diff-prefixed waveguides take the DifferentialCoplanarWaveguide types, again split by
        ' Surf, Coat, Embedded, Offset and _wLGND.
        _DiffSurfaceCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf
        ' DifferentialCoplanarWaveguide_Surf shares the Surface_Coplanar_WG display type with the
        ' single-ended surface waveguides above.
        _DiffSurfaceCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf
        _DiffCoatedCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat
        _DiffCoatedCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat

        ' These _wLGND differential waveguides get Surface_Coplanar_WG_With_Gnd and
        ' Coated_Coplanar_WG_With_Gnd, matching their single-ended counterparts.
        _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND
        _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND
        _DiffCoatedCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND
        _DiffCoatedCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND

        ' Like every waveguide type, DifferentialCoplanarWaveguide_Embedded passes
        ' IsTypeAnyCoplanarWaveguide, so D1 gets a default and G1 does not.
        _DiffEmbeddedCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded
        _DiffEmbeddedCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded

        _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND
        _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND

        ' DifferentialCoplanarWaveguide_Offset is the last entry in IsTypeAnyCoplanarWaveguide,
        ' and the display step turns it into Offset_Coplanar_WG.
        _DiffOffsetCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset

        ' Both broadside stripline variants, 2S and 3S, share BroadsideCoupled. This category has
        ' no Surf, Coat, Embedded or Offset split.
        _BroadsideStripline2S.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled
        ' BroadsideCoupled passes neither coplanar test, so G1 and D1 stay UNUSED for both
        ' variants. The display step gives it Broadside through a Case of its own.
        _BroadsideStripline3S.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled
    End Sub

    ''' <summary>
    ''' Blank thumbnails stand in for the structure art, which this library does not hold. 22
    ''' pixels high fits the 24 pixel rows of the structures grid, as the 14 pixel layer images
    ''' fit the 16 pixel rows of the stack grid.
    ''' </summary>
    Private Const _intSTRUCTURE_THUMBNAIL_WIDTH As Integer = 44
    ''' <summary>
    ''' SetStructureImageThumbnails uses these two constants for every structure, so each thumbnail
    ''' is 44 by 22 pixels, a 2:1 width to height ratio.
    ''' </summary>
    Private Const _intSTRUCTURE_THUMBNAIL_HEIGHT As Integer = 22

    ''' <summary>
    ''' Pairs each structure field with its eSTRUCTURE number, in the order of the lookups in
    ''' GetStructureGroupByNumber. The set-up methods below walk this table, so a kind listed here gets
    ''' its thumbnail, name, number, display type and place in the master list.
    ''' </summary>
    Private Function StructureNumberTable() As (oStruct As CStructure, eNumber As eSTRUCTURE)()
        ' A new array is built from the fields' current values on each call, so the set-up methods
        ' that walk it must run after the fields hold their instances. A field left at Nothing
        ' still builds into the array but throws when a set-up method reads a member through it.
        ' The order of entries here is also the order of the master list.
        Return {
                (_BroadsideStripline2S, eSTRUCTURE.BroadsideStripline2S),
                (_BroadsideStripline3S, eSTRUCTURE.BroadsideStripline3S),
                (_CoatedCoplanarStrips1B, eSTRUCTURE.CoatedCoplanarStrips1B),
                (_CoatedCoplanarStrips2B, eSTRUCTURE.CoatedCoplanarStrips2B),
                (_CoatedCoplanarStripsWithGround2B, eSTRUCTURE.CoatedCoplanarStripsWithGround2B),
                (_CoatedCoplanarStripsWithGround1B, eSTRUCTURE.CoatedCoplanarStripsWithGround1B),
                (_CoatedCoplanarWaveguide1B, eSTRUCTURE.CoatedCoplanarWaveguide1B),
                (_CoatedCoplanarWaveguide2B, eSTRUCTURE.CoatedCoplanarWaveguide2B),
                (_CoatedCoplanarWaveguideWithGround1B, eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B),
                (_CoatedCoplanarWaveguideWithGround2B, eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B),
                (_CoatedMicrostrip1B, eSTRUCTURE.CoatedMicrostrip1B),
                (_CoatedMicrostrip2B, eSTRUCTURE.CoatedMicrostrip2B),
                (_DiffCoatedCoplanarStrips1B, eSTRUCTURE.DiffCoatedCoplanarStrips1B),
                (_DiffCoatedCoplanarStrips2B, eSTRUCTURE.DiffCoatedCoplanarStrips2B),
                (_DiffCoatedCoplanarStripsWithGround1B, eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B),
                (_DiffCoatedCoplanarStripsWithGround2B, eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B),
                (_DiffCoatedCoplanarWaveguide1B, eSTRUCTURE.DiffCoatedCoplanarWaveguide1B),
                (_DiffCoatedCoplanarWaveguide2B, eSTRUCTURE.DiffCoatedCoplanarWaveguide2B),
                (_DiffCoatedCoplanarWaveguideWithGround1B, eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B),
                (_DiffCoatedCoplanarWaveguideWithGround2B, eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B),
                (_DiffEmbeddedCoplanarStrips1B1A, eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A),
                (_DiffEmbeddedCoplanarStrips2B1A, eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A),
                (_DiffEmbeddedCoplanarStripsWithGround1B1A, eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A),
                (_DiffEmbeddedCoplanarStripsWithGround2B1A, eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A),
                (_DiffEmbeddedCoplanarWaveguide1B1A, eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A),
                (_DiffEmbeddedCoplanarWaveguide2B1A, eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A),
                (_DiffEmbeddedCoplanarWaveguideWithGround1B1A, eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A),
                (_DiffEmbeddedCoplanarWaveguideWithGround2B1A, eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A),
                (_DiffOffsetCoplanarStrips1B1A, eSTRUCTURE.DiffOffsetCoplanarStrips1B1A),
                (_DiffOffsetCoplanarStrips2B1A, eSTRUCTURE.DiffOffsetCoplanarStrips2B1A),
                (_DiffOffsetCoplanarStrips1B2A, eSTRUCTURE.DiffOffsetCoplanarStrips1B2A),
                (_DiffOffsetCoplanarStrips2B2A, eSTRUCTURE.DiffOffsetCoplanarStrips2B2A),
                (_DiffOffsetCoplanarWaveguide1B1A, eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A),
                (_DiffOffsetCoplanarWaveguide2B1A, eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A),
                (_DiffOffsetCoplanarWaveguide1B2A, eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A),
                (_DiffOffsetCoplanarWaveguide2B2A, eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A),
                (_DiffSurfaceCoplanarStrips1B, eSTRUCTURE.DiffSurfaceCoplanarStrips1B),
                (_DiffSurfaceCoplanarStrips2B, eSTRUCTURE.DiffSurfaceCoplanarStrips2B),
                (_DiffSurfaceCoplanarStripsWithGround1B, eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B),
                (_DiffSurfaceCoplanarStripsWithGround2B, eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B),
                (_DiffSurfaceCoplanarWaveguide1B, eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B),
                (_DiffSurfaceCoplanarWaveguide2B, eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B),
                (_DiffSurfaceCoplanarWaveguideWithGround1B, eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B),
                (_DiffSurfaceCoplanarWaveguideWithGround2B, eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B),
                (_EdgeCoupledCoatedMicrostrip1B, eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B),
                (_EdgeCoupledCoatedMicrostrip2B, eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B),
                (_EdgeCoupledEmbeddedMicrostrip1B1A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A),
                (_EdgeCoupledEmbeddedMicrostrip1B1A1R, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R),
                (_EdgeCoupledEmbeddedMicrostrip1B2A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A),
                (_EdgeCoupledEmbeddedMicrostrip1E1B2A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A),
                (_EdgeCoupledEmbeddedMicrostrip2B1A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A),
                (_EdgeCoupledEmbeddedMicrostrip2B1A1R, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R),
                (_EdgeCoupledEmbeddedMicrostrip2B2A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A),
                (_EdgeCoupledEmbeddedMicrostrip2B2A1R, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R),
                (_EdgeCoupledOffsetStripline1B1A, eSTRUCTURE.EdgeCoupledOffsetStripline1B1A),
                (_EdgeCoupledOffsetStripline1B1A1R, eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R),
                (_EdgeCoupledOffsetStripline1B2A, eSTRUCTURE.EdgeCoupledOffsetStripline1B2A),
                (_EdgeCoupledOffsetStripline1B2A1R, eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R),
                (_EdgeCoupledOffsetStripline2B1A, eSTRUCTURE.EdgeCoupledOffsetStripline2B1A),
                (_EdgeCoupledOffsetStripline2B1A1R, eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R),
                (_EdgeCoupledOffsetStripline2B2A, eSTRUCTURE.EdgeCoupledOffsetStripline2B2A),
                (_EdgeCoupledSurfaceMicrostrip1B, eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B),
                (_EdgeCoupledSurfaceMicrostrip2B, eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B),
                (_EdgeCoupledEmbeddedMicrostrip1B2A1R, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R),
                (_EdgeCoupledEmbeddedMicrostrip1E1B1A, eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A),
                (_EmbeddedCoplanarStrips1B1A, eSTRUCTURE.EmbeddedCoplanarStrips1B1A),
                (_EmbeddedCoplanarStrips2B1A, eSTRUCTURE.EmbeddedCoplanarStrips2B1A),
                (_EmbeddedCoplanarStripsWithGround1B1A, eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A),
                (_EmbeddedCoplanarStripsWithGround2B1A, eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A),
                (_EmbeddedCoplanarWaveguide1B1A, eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A),
                (_EmbeddedCoplanarWaveguide2B1A, eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A),
                (_EmbeddedCoplanarWaveguideWithGround1B1A, eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A),
                (_EmbeddedCoplanarWaveguideWithGround2B1A, eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A),
                (_EmbeddedMicrostrip1B1A, eSTRUCTURE.EmbeddedMicrostrip1B1A),
                (_EmbeddedMicrostrip1B2A, eSTRUCTURE.EmbeddedMicrostrip1B2A),
                (_EmbeddedMicrostrip1E1B1A, eSTRUCTURE.EmbeddedMicrostrip1E1B1A),
                (_EmbeddedMicrostrip1E1B2A, eSTRUCTURE.EmbeddedMicrostrip1E1B2A),
                (_EmbeddedMicrostrip2B1A, eSTRUCTURE.EmbeddedMicrostrip2B1A),
                (_EmbeddedMicrostrip2B2A, eSTRUCTURE.EmbeddedMicrostrip2B2A),
                (_OffsetCoplanarStrips1B1A, eSTRUCTURE.OffsetCoplanarStrips1B1A),
                (_OffsetCoplanarStrips2B1A, eSTRUCTURE.OffsetCoplanarStrips2B1A),
                (_OffsetCoplanarStrips1B2A, eSTRUCTURE.OffsetCoplanarStrips1B2A),
                (_OffsetCoplanarStrips2B2A, eSTRUCTURE.OffsetCoplanarStrips2B2A),
                (_OffsetCoplanarWaveguide1B1A, eSTRUCTURE.OffsetCoplanarWaveguide1B1A),
                (_OffsetCoplanarWaveguide2B1A, eSTRUCTURE.OffsetCoplanarWaveguide2B1A),
                (_OffsetCoplanarWaveguide1B2A, eSTRUCTURE.OffsetCoplanarWaveguide1B2A),
                (_OffsetCoplanarWaveguide2B2A, eSTRUCTURE.OffsetCoplanarWaveguide2B2A),
                (_OffsetStripline1B1A, eSTRUCTURE.OffsetStripline1B1A),
                (_OffsetStripline1B2A, eSTRUCTURE.OffsetStripline1B2A),
                (_OffsetStripline2B1A, eSTRUCTURE.OffsetStripline2B1A),
                (_OffsetStripline2B2A, eSTRUCTURE.OffsetStripline2B2A),
                (_SurfaceCoplanarStrips1B, eSTRUCTURE.SurfaceCoplanarStrips1B),
                (_SurfaceCoplanarStrips2B, eSTRUCTURE.SurfaceCoplanarStrips2B),
                (_SurfaceCoplanarStripsWithGround1B, eSTRUCTURE.SurfaceCoplanarStripsWithGround1B),
                (_SurfaceCoplanarStripsWithGround2B, eSTRUCTURE.SurfaceCoplanarStripsWithGround2B),
                (_SurfaceCoplanarWaveguide1B, eSTRUCTURE.SurfaceCoplanarWaveguide1B),
                (_SurfaceCoplanarWaveguide2B, eSTRUCTURE.SurfaceCoplanarWaveguide2B),
                (_SurfaceCoplanarWaveguideWithGround1B, eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B),
                (_SurfaceCoplanarWaveguideWithGround2B, eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B),
                (_SurfaceMicrostrip1B, eSTRUCTURE.SurfaceMicrostrip1B),
                (_SurfaceMicrostrip2B, eSTRUCTURE.SurfaceMicrostrip2B)}
    End Function

    ''' <summary>
    ''' Gives each structure in the table a Bitmap of its own. Running this again replaces the
    ''' previous image with a fresh one of the same size.
    ''' </summary>
    Private Sub SetStructureImageThumbnails()
        For Each tEntry In StructureNumberTable()
            tEntry.oStruct.Structure_Image = New Bitmap(_intSTRUCTURE_THUMBNAIL_WIDTH, _intSTRUCTURE_THUMBNAIL_HEIGHT)
        Next
    End Sub

    ''' <summary>
    ''' The names come from the same number-to-name table that GetMasterStructureNameByNumber reads,
    ''' so a name and its number always agree.
    ''' </summary>
    Private Sub SetStructureNames()
        ' GetMasterStructureNameByNumber is handed the enum value paired with this field. The name
        ' therefore follows the table pairing, and a field paired with the wrong eSTRUCTURE value
        ' would take that value's name.
        For Each tEntry In StructureNumberTable()
            tEntry.oStruct.Structure_Name = GetMasterStructureNameByNumber(tEntry.eNumber)
        Next
    End Sub

    ''' <summary>
    ''' Structure_Number comes straight from the table pairing. It is the same eSTRUCTURE value that
    ''' SetStructureNames passes to the name lookup.
    ''' </summary>
    Private Sub SetStructureNumbers()
        For Each tEntry In StructureNumberTable()
            tEntry.oStruct.Structure_Number = tEntry.eNumber
        Next
    End Sub

    ''' <summary>
    ''' Runs after SetStructureType. The display type is the geometry family of the main type, so
    ''' the single-ended and differential kinds of one family share it. All, SingleEnded and
    ''' Differential are filters over the main type and are given to no structure.
    ''' </summary>
    Private Sub SetStructureDisplayType()
        ' Structure_MainType is read here, so SetStructureType must already have run. Every main
        ' type SetStructureType assigns has a Case below, so each structure in the table is
        ' matched by one Case.
        For Each tEntry In StructureNumberTable()
            Dim eDisplayType As eSTRUCTURE_DISPLAY_TYPE
            ' Worked case: _DiffCoatedCoplanarWaveguideWithGround1B holds
            ' DifferentialCoplanarWaveguide_Coat_wLGND, which matches the Case giving
            ' Coated_Coplanar_WG_With_Gnd.
            Select Case tEntry.oStruct.Structure_MainType
                ' The four plain microstrip and stripline families come first. Each Case joins a
                ' SingleEnded_ type with its Differential_ partner.
                Case eSTRUCTURE_MAINTYPE.SingleEnded_Surf, eSTRUCTURE_MAINTYPE.Differential_Surf
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Surface
                Case eSTRUCTURE_MAINTYPE.SingleEnded_Coat, eSTRUCTURE_MAINTYPE.Differential_Coat
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Coated
                Case eSTRUCTURE_MAINTYPE.SingleEnded_Embedded, eSTRUCTURE_MAINTYPE.Differential_Embedded
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Embedded_Microstrip
                Case eSTRUCTURE_MAINTYPE.SingleEnded_Offset, eSTRUCTURE_MAINTYPE.Differential_Offset
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Offset_Stripline
                ' The coplanar strip Cases keep the with-ground split that the main types carry,
                ' so the _wLGND types get the _With_Gnd display types and the plain types do not.
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Surface_Coplanar_Strips
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Surface_Coplanar_Strips_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Coated_Coplanar_Strips
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Coated_Coplanar_Strips_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Embedded_Coplanar_Strips
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Embedded_Coplanar_Strips_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Offset_Coplanar_Strips
                ' The waveguide Cases repeat the strips pattern with the _WG display types, so no
                ' strips main type reaches a waveguide display type or the reverse.
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Surface_Coplanar_WG
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Surface_Coplanar_WG_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Coated_Coplanar_WG
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Coated_Coplanar_WG_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Embedded_Coplanar_WG
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Embedded_Coplanar_WG_With_Gnd
                Case eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset, eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Offset_Coplanar_WG
                ' Broadside has no differential partner, so this Case lists a single main type.
                Case eSTRUCTURE_MAINTYPE.BroadsideCoupled
                    eDisplayType = eSTRUCTURE_DISPLAY_TYPE.Broadside
            End Select
            ' The display type is written once per structure, after the Select has chosen it.
            tEntry.oStruct.Structure_DisplayType = eDisplayType
        Next
    End Sub

    ''' <summary>
    ''' Clears the list first, because InitialiseAll runs again on the same instance when a new
    ''' project starts.
    ''' </summary>
    Private Sub AddStructuresToMasterCollection()
        ' Without this Clear, a second run would add every structure again. Each would then appear
        ' twice in the master list and be visited twice by
        ' SetMasterCollectionStructureParameterDefaults.
        _structuresMasterList.Clear()
        ' The list takes the table's order: mostly alphabetical by field name, with two
        ' edge-coupled embedded entries placed after the edge-coupled surface ones.
        For Each tEntry In StructureNumberTable()
            _structuresMasterList.Add(tEntry.oStruct)
        Next
    End Sub

    ''' <summary>
    ''' Sets the defaults in inches. W1 and the loss sizes apply to every kind. S1 applies to the
    ''' differential kinds, G1 (the ground strip width) to coplanar strips, D1 (the gap to the
    ''' coplanar ground) to coplanar strips and waveguides, and O1 to broadside. Every other
    ''' dimension gets the UNUSED value.
    ''' </summary>
    Private Sub SetMasterCollectionStructureParameterDefaults()
        ' Walks _structuresMasterList rather than StructureNumberTable, so
        ' AddStructuresToMasterCollection must have run first. A structure left out of the list
        ' keeps whatever parameters it had.
        For Each oStruct As CStructure In _structuresMasterList
            ' The main type decides which of S1, G1, D1 and O1 get a real default, so
            ' SetStructureType must have run before this.
            Dim eType As eSTRUCTURE_MAINTYPE = oStruct.Structure_MainType
            With oStruct
                ' W1 is the one geometry dimension that gets a real default for every kind,
                ' whatever its main type.
                .Structure_W1 = _sngDEFAULT_STRUCTURE_PARAM_W1_INCH
                .Structure_W2 = _sngDEFAULT_STRUCTURE_PARAM_UNUSED
                ' S1 takes its default only where IsTypeAnyDifferential returns True for the main
                ' type. Otherwise it is set to the UNUSED value.
                .Structure_S1 = If(IsTypeAnyDifferential(eType), _sngDEFAULT_STRUCTURE_PARAM_S1_INCH, _sngDEFAULT_STRUCTURE_PARAM_UNUSED)
                ' Worked case: _SurfaceCoplanarStrips1B has SingleEndedCoplanarStrips_Surf, which
                ' IsTypeAnyCoplanarStrips accepts, so G1 gets the G1 default.
                ' _SurfaceCoplanarWaveguide1B has a waveguide type that this test rejects, so its
                ' G1 is UNUSED.
                .Structure_G1 = If(IsTypeAnyCoplanarStrips(eType), _sngDEFAULT_STRUCTURE_PARAM_G1_INCH, _sngDEFAULT_STRUCTURE_PARAM_UNUSED)
                .Structure_G2 = _sngDEFAULT_STRUCTURE_PARAM_UNUSED
                ' D1 is set for both coplanar families. _SurfaceCoplanarWaveguide1B fails the
                ' strips test but passes the waveguide test, so it gets the D1 default.
                ' _SurfaceMicrostrip1B fails both tests and gets UNUSED.
                .Structure_D1 = If(IsTypeAnyCoplanarStrips(eType) OrElse IsTypeAnyCoplanarWaveguide(eType), _sngDEFAULT_STRUCTURE_PARAM_D1_INCH, _sngDEFAULT_STRUCTURE_PARAM_UNUSED)
                ' W2, G2 and T1 are set to UNUSED for every kind, whatever the main type.
                .Structure_T1 = _sngDEFAULT_STRUCTURE_PARAM_UNUSED
                ' O1 takes its default only where IsTypeOnlyBroadside returns True for the main
                ' type, and is UNUSED otherwise.
                .Structure_O1 = If(IsTypeOnlyBroadside(eType), _sngDEFAULT_STRUCTURE_PARAM_O1_INCH, _sngDEFAULT_STRUCTURE_PARAM_UNUSED)

                ' The loss sizes are written without any type test, so every structure in the list
                ' gets the same six loss defaults.
                .Loss_Structure_Trace_Width_Probe_Exit = _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_PROBEEXIT_INCH
                .Loss_Structure_Trace_Width_Lead_In = _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_LEADIN_INCH
                .Loss_Structure_Signal_Pad_Size = _sngDEFAULT_LOSS_SET2DIL_SIGNALPAD_SIZE_INCH
                .Loss_Structure_AntiPad_Additional_Size = _sngDEFAULT_LOSS_SET2DIL_ANTIPAD_ADDITIONAL_INCH
                .Loss_Structure_Via_Hole_Size = _sngDEFAULT_LOSS_SET2DIL_VIAHOLE_SIZE_INCH
                .Loss_Structure_SET2SEIL_Trace_Separation = _sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH
            End With
        Next
    End Sub

    ''' <summary>
    ''' Puts the parameters of the master collection back to their defaults, in a_eUnits.
    ''' </summary>
    Public Sub ResetAllStructureParameters(ByVal a_eUnits As Metrics.CUnits.eUNITS)
        ' Rewrites every parameter in the master list with its inch default, replacing whatever
        ' values the structures held in any unit.
        SetMasterCollectionStructureParameterDefaults()
        ' The defaults were just written in inches, so the conversion must start from INCH to
        ' bring them into a_eUnits. It runs only after every structure has been reset, so it sees
        ' the whole list in inches.
        ConvertUnits_MasterCollectionStructures(Metrics.CUnits.eUNITS.INCH, a_eUnits)
    End Sub

End Class
