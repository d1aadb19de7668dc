Imports System.Math

Imports ControlledImpedanceStructures.MConstants
Imports ControlledImpedanceStructures.MConversions
Imports ControlledImpedanceStructures.CUserInterface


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
        _SurfaceMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Surf
        _CoatedMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Coat
        _CoatedMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Coat

        ' The 1E variants take the same SingleEnded_Embedded type as the plain embedded ones.
        _EmbeddedMicrostrip1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip1E1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip1E1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded
        _EmbeddedMicrostrip2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Embedded

        ' Offset stripline takes the _Offset category, and the 1A and 2A variants are not told
        ' apart here.
        _OffsetStripline1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        _OffsetStripline1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        _OffsetStripline2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset
        _OffsetStripline2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Offset

        ' Edge-coupled pairs use the plain Differential_ types, not the DifferentialCoplanar ones.
        ' Those are kept for the Diff-prefixed coplanar structures further down.
        _EdgeCoupledSurfaceMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Surf
        _EdgeCoupledSurfaceMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Surf
        _EdgeCoupledCoatedMicrostrip1B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Coat
        _EdgeCoupledCoatedMicrostrip2B.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Coat
        ' Variants ending in 1R or starting with 1E share Differential_Embedded with the base
        ' variants. The last two lines of this group belong to it even though their fields are
        ' declared apart from the rest.
        _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded
        _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Embedded

        ' Every edge-coupled offset stripline variant, with or without 1R, maps to
        ' Differential_Offset.
        _EdgeCoupledOffsetStripline1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline1B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline1B2A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B1A1R.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset
        _EdgeCoupledOffsetStripline2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Offset

        ' Coplanar strips without the Diff prefix take the SingleEndedCoplanarStrips types, split
        ' by Surf, Coat, Embedded and Offset.
        _SurfaceCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf
        _SurfaceCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf
        _CoatedCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat
        _CoatedCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat

        ' Names containing WithGround map to the _wLGND form of the same type. A WithGround
        ' structure given the plain type would fall into the same category as the structure
        ' without WithGround in its name.
        _SurfaceCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND
        _SurfaceCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND
        _CoatedCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND
        _CoatedCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND

        _EmbeddedCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded
        _EmbeddedCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded

        _EmbeddedCoplanarStripsWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND
        _EmbeddedCoplanarStripsWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND

        ' The offset variants 1B1A, 2B1A, 1B2A and 2B2A all share one type.
        _OffsetCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        _OffsetCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        _OffsetCoplanarStrips1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
        _OffsetCoplanarStrips2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset

        ' The Diff prefix on coplanar strips selects the DifferentialCoplanarStrips types. They
        ' keep the same Surf, Coat, Embedded, Offset and _wLGND split as the single-ended ones
        ' above.
        _DiffSurfaceCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
        _DiffSurfaceCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
        _DiffCoatedCoplanarStrips1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat
        _DiffCoatedCoplanarStrips2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat

        _DiffSurfaceCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND
        _DiffSurfaceCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND
        _DiffCoatedCoplanarStripsWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND
        _DiffCoatedCoplanarStripsWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND

        _DiffEmbeddedCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded
        _DiffEmbeddedCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded

        _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND
        _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND

        _DiffOffsetCoplanarStrips1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
        _DiffOffsetCoplanarStrips2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset

        ' Coplanar waveguides follow the same scheme as coplanar strips but use the
        ' CoplanarWaveguide types. Giving a waveguide a strips type, or the reverse, puts the
        ' structure in the other category.
        _SurfaceCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf
        _SurfaceCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf
        _CoatedCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat
        _CoatedCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat

        _SurfaceCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND
        _SurfaceCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND
        _CoatedCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND
        _CoatedCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND

        _EmbeddedCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded
        _EmbeddedCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded

        _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND
        _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND

        _OffsetCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
        _OffsetCoplanarWaveguide2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset

        ' Diff-prefixed waveguides take the DifferentialCoplanarWaveguide types, again split by
        ' Surf, Coat, Embedded, Offset and _wLGND.
        _DiffSurfaceCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf
        _DiffSurfaceCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf
        _DiffCoatedCoplanarWaveguide1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat
        _DiffCoatedCoplanarWaveguide2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat

        _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND
        _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND
        _DiffCoatedCoplanarWaveguideWithGround1B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND
        _DiffCoatedCoplanarWaveguideWithGround2B.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND

        _DiffEmbeddedCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded
        _DiffEmbeddedCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded

        _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND
        _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND

        _DiffOffsetCoplanarWaveguide1B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide2B1A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide1B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
        _DiffOffsetCoplanarWaveguide2B2A.Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset

        ' Both broadside stripline variants, 2S and 3S, share BroadsideCoupled. This category has
        ' no Surf, Coat, Embedded or Offset split.
        _BroadsideStripline2S.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled
        _BroadsideStripline3S.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled
    End Sub

End Class
