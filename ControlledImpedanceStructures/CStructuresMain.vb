' Holds the catalogue of impedance structure definitions and the dimension and loss-structure
' values they carry. Construction runs InitialiseAll, which fills the master list, sets its values
' in inches, rescales them to the caller's units and then reads the parameter file. A second list
' holds the structures the user has chosen. The conversion routines rescale all eight geometry
' values and all six loss values by going through inches. The loss-default routines scale inch
' constants by a per-inch factor the caller supplies.
Partial Public Class CStructuresMain

    ''' <summary>
    ''' Each multiplier is the number of target units in one inch, so an inch value times the
    ''' multiplier gives the value in that unit, and dividing by it goes back to inches.
    ''' </summary>
    Public Const _sngMULTIPLIER_INCH As Single = 1.0

    Public Const _sngMULTIPLIER_MICRON As Single = 25400.0

    Public Const _sngMULTIPLIER_MILLIMETER As Single = 25.4

    Public Const _sngMULTIPLIER_THOU_MILS As Single = 1000.0

    ''' <summary>
    ''' PIXEL uses the same factor as INCH, so converting between the two leaves every value
    ''' unchanged.
    ''' </summary>
    Public Const _sngMULTIPLIER_PIXEL As Single = 1.0

    ''' <summary>
    ''' Each of these fields is its own CStructure, created by the field initialisers before the
    ''' constructor body calls InitialiseAll, so the set-up steps can write to them.
    ''' </summary>
    Private _BroadsideStripline2S As New CStructure
    Private _BroadsideStripline3S As New CStructure
    Private _CoatedCoplanarStrips1B As New CStructure
    Private _CoatedCoplanarStrips2B As New CStructure
    Private _CoatedCoplanarStripsWithGround1B As New CStructure
    Private _CoatedCoplanarStripsWithGround2B As New CStructure
    Private _CoatedCoplanarWaveguide1B As New CStructure
    Private _CoatedCoplanarWaveguide2B As New CStructure
    Private _CoatedCoplanarWaveguideWithGround1B As New CStructure
    Private _CoatedCoplanarWaveguideWithGround2B As New CStructure
    Private _CoatedMicrostrip1B As New CStructure
    Private _CoatedMicrostrip2B As New CStructure
    Private _DiffCoatedCoplanarStrips1B As New CStructure
    Private _DiffCoatedCoplanarStrips2B As New CStructure
    Private _DiffCoatedCoplanarStripsWithGround1B As New CStructure
    Private _DiffCoatedCoplanarStripsWithGround2B As New CStructure
    Private _DiffCoatedCoplanarWaveguide1B As New CStructure
    Private _DiffCoatedCoplanarWaveguide2B As New CStructure
    Private _DiffCoatedCoplanarWaveguideWithGround1B As New CStructure
    Private _DiffCoatedCoplanarWaveguideWithGround2B As New CStructure
    Private _DiffEmbeddedCoplanarStrips1B1A As New CStructure
    Private _DiffEmbeddedCoplanarStrips2B1A As New CStructure
    Private _DiffEmbeddedCoplanarStripsWithGround1B1A As New CStructure
    Private _DiffEmbeddedCoplanarStripsWithGround2B1A As New CStructure
    Private _DiffEmbeddedCoplanarWaveguide1B1A As New CStructure
    Private _DiffEmbeddedCoplanarWaveguide2B1A As New CStructure
    Private _DiffEmbeddedCoplanarWaveguideWithGround1B1A As New CStructure
    Private _DiffEmbeddedCoplanarWaveguideWithGround2B1A As New CStructure
    Private _DiffOffsetCoplanarStrips1B1A As New CStructure
    Private _DiffOffsetCoplanarStrips2B1A As New CStructure
    Private _DiffOffsetCoplanarStrips1B2A As New CStructure
    Private _DiffOffsetCoplanarStrips2B2A As New CStructure
    Private _DiffOffsetCoplanarWaveguide1B1A As New CStructure
    Private _DiffOffsetCoplanarWaveguide2B1A As New CStructure
    Private _DiffOffsetCoplanarWaveguide1B2A As New CStructure
    Private _DiffOffsetCoplanarWaveguide2B2A As New CStructure
    Private _DiffSurfaceCoplanarStrips1B As New CStructure
    Private _DiffSurfaceCoplanarStrips2B As New CStructure
    Private _DiffSurfaceCoplanarStripsWithGround1B As New CStructure
    Private _DiffSurfaceCoplanarStripsWithGround2B As New CStructure
    Private _DiffSurfaceCoplanarWaveguide1B As New CStructure
    Private _DiffSurfaceCoplanarWaveguide2B As New CStructure
    Private _DiffSurfaceCoplanarWaveguideWithGround1B As New CStructure
    Private _DiffSurfaceCoplanarWaveguideWithGround2B As New CStructure
    Private _EdgeCoupledMicroCoax1B1A As New CStructure
    Private _EdgeCoupledCoatedMicrostrip1B As New CStructure
    Private _EdgeCoupledCoatedMicrostrip2B As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1B1A As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1B1A1R As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1B2A As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1E1B2A As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip2B1A As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip2B1A1R As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip2B2A As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip2B2A1R As New CStructure
    Private _EdgeCoupledOffsetStripline1B1A As New CStructure
    Private _EdgeCoupledOffsetStripline1B1A1R As New CStructure
    Private _EdgeCoupledOffsetStripline1B2A As New CStructure
    Private _EdgeCoupledOffsetStripline1B2A1R As New CStructure
    Private _EdgeCoupledOffsetStripline2B1A As New CStructure
    Private _EdgeCoupledOffsetStripline2B1A1R As New CStructure
    Private _EdgeCoupledOffsetStripline2B2A As New CStructure
    Private _EdgeCoupledSurfaceMicrostrip1B As New CStructure
    Private _EdgeCoupledSurfaceMicrostrip2B As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1B2A1R As New CStructure
    Private _EdgeCoupledEmbeddedMicrostrip1E1B1A As New CStructure
    Private _EmbeddedCoplanarStrips1B1A As New CStructure
    Private _EmbeddedCoplanarStrips2B1A As New CStructure
    Private _EmbeddedCoplanarStripsWithGround1B1A As New CStructure
    Private _EmbeddedCoplanarStripsWithGround2B1A As New CStructure
    Private _EmbeddedCoplanarWaveguide1B1A As New CStructure
    Private _EmbeddedCoplanarWaveguide2B1A As New CStructure
    Private _EmbeddedCoplanarWaveguideWithGround1B1A As New CStructure
    Private _EmbeddedCoplanarWaveguideWithGround2B1A As New CStructure
    Private _EmbeddedMicrostrip1B1A As New CStructure
    Private _EmbeddedMicrostrip1B2A As New CStructure
    Private _EmbeddedMicrostrip1E1B1A As New CStructure
    Private _EmbeddedMicrostrip1E1B2A As New CStructure
    Private _EmbeddedMicrostrip2B1A As New CStructure
    Private _EmbeddedMicrostrip2B2A As New CStructure
    Private _OffsetCoplanarStrips1B1A As New CStructure
    Private _OffsetCoplanarStrips2B1A As New CStructure
    Private _OffsetCoplanarStrips1B2A As New CStructure
    Private _OffsetCoplanarStrips2B2A As New CStructure
    Private _OffsetCoplanarWaveguide1B1A As New CStructure
    Private _OffsetCoplanarWaveguide2B1A As New CStructure
    Private _OffsetCoplanarWaveguide1B2A As New CStructure
    Private _OffsetCoplanarWaveguide2B2A As New CStructure
    Private _OffsetStripline1B1A As New CStructure
    Private _OffsetStripline1B2A As New CStructure
    Private _OffsetStripline2B1A As New CStructure
    Private _OffsetStripline2B2A As New CStructure
    Private _SurfaceCoplanarStrips1B As New CStructure
    Private _SurfaceCoplanarStrips2B As New CStructure
    Private _SurfaceCoplanarStripsWithGround1B As New CStructure
    Private _SurfaceCoplanarStripsWithGround2B As New CStructure
    Private _SurfaceCoplanarWaveguide1B As New CStructure
    Private _SurfaceCoplanarWaveguide2B As New CStructure
    Private _SurfaceCoplanarWaveguideWithGround1B As New CStructure
    Private _SurfaceCoplanarWaveguideWithGround2B As New CStructure
    Private _SurfaceMicrostrip1B As New CStructure
    Private _SurfaceMicrostrip2B As New CStructure

    ''' <summary>
    ''' Holds every known structure; ConvertUnits_MasterCollectionStructures rescales only what is
    ''' in this list.
    ''' </summary>
    Private _structuresMasterList As New List(Of CStructure)
    ''' <summary>
    ''' Holds the structures the user has selected; the used-list conversion and loss-default
    ''' routines act only on its contents, and InitialiseAll leaves it empty.
    ''' </summary>
    Private _structuresUsedList As New List(Of CStructure)

    ''' <summary>
    ''' These are public mutable fields, not constants, holding file versions 1.0 and 1.1.
    ''' </summary>
    Public _OLD_STRUCTURES_PARAM_FILE_VERSION_1_0 As New Version(1, 0)
    Public _CURRENT_STRUCTURES_PARAM_FILE_VERSION As New Version(1, 1)

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers that add, remove or edit entries change
    ''' this object's master collection.
    ''' </summary>
    Public ReadOnly Property StructuresMasterColl As List(Of CStructure)
        Get
            Return Me._structuresMasterList
        End Get
    End Property

    ''' <summary>
    ''' Returns the live selection list, so items a caller adds here are the ones later conversions
    ''' and default resets act on.
    ''' </summary>
    Public ReadOnly Property StructuresUsedList As List(Of CStructure)
        Get
            Return Me._structuresUsedList
        End Get
    End Property

    ''' <summary>
    ''' Field initialisers have already built every structure object when this runs. All set-up,
    ''' including unit conversion and the parameter-file read, happens in InitialiseAll.
    ''' </summary>
    Public Sub New(ByVal Current_Units As Metrics.CUnits.eUNITS)
        InitialiseAll(Current_Units)
    End Sub

    ''' <summary>
    ''' Empties only the selection; the master list and the structures themselves are left as they
    ''' are.
    ''' </summary>
    Public Sub ClearUserSelectedStructureCollection()
        Me._structuresUsedList.Clear()
    End Sub

    ''' <summary>
    ''' The defaults are inch values, so psngUnitsFactor must be the per-inch multiplier of the
    ''' target units. Example: with _sngMULTIPLIER_THOU_MILS the signal pad is 0.02 * 1000 = 20
    ''' mils.
    ''' </summary>
    Public Function Get_SET2DIL_LossParam_Defaults(ByVal psngUnitsFactor As Single) As (Single, Single, Single, Single, Single, Single)

        ' The declared return type is an unnamed six-Single tuple, so the element names written
        ' here are not kept, and callers read Item1 to Item6 in this order: probe-exit width,
        ' lead-in width, signal pad, antipad addition, via hole, trace separation.
        Return (Loss_Structure_Trace_Width_Probe_Exit:=_sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor, _
                Loss_Structure_Trace_Width_Lead_In:=_sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor, _
                Loss_Structure_Signal_Pad_Size:=_sngDEFAULT_LOSS_SET2DIL_SIGNALPAD_SIZE_INCH * psngUnitsFactor, _
                Loss_Structure_AntiPad_Additional_Size:=_sngDEFAULT_LOSS_SET2DIL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor, _
                Loss_Structure_Via_Hole_Size:=_sngDEFAULT_LOSS_SET2DIL_VIAHOLE_SIZE_INCH * psngUnitsFactor, _
                Loss_Structure_SET2SEIL_Trace_Separation:=_sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH * psngUnitsFactor)

    End Function


    ''' <summary>
    ''' Returns its six values in the same order as the SET2DIL version. The sixth element, the
    ''' trace separation, scales the same SET2SEIL separation constant that the SET2DIL version
    ''' uses.
    ''' </summary>
    Public Function Get_DELTA_L_LossParam_Defaults(ByVal psngUnitsFactor As Single) As (Single, Single, Single, Single, Single, Single)
        Return (Loss_Structure_Trace_Width_Probe_Exit:=_sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor, _
                Loss_Structure_Trace_Width_Lead_In:=_sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor, _
                Loss_Structure_Signal_Pad_Size:=_sngDEFAULT_LOSS_DELTAL_SIGNALPAD_SIZE_INCH * psngUnitsFactor, _
                Loss_Structure_AntiPad_Additional_Size:=_sngDEFAULT_LOSS_DELTAL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor, _
                Loss_Structure_Via_Hole_Size:=_sngDEFAULT_LOSS_DELTAL_VIAHOLE_SIZE_INCH * psngUnitsFactor, _
                Loss_Structure_SET2SEIL_Trace_Separation:=_sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH * psngUnitsFactor)
    End Function

    ''' <summary>
    ''' Overwrites five loss values on each selected structure with inch defaults scaled by
    ''' psngUnitsFactor. Loss_Structure_SET2SEIL_Trace_Separation is not assigned here, so it keeps
    ''' whatever value it had. An empty selection makes this a no-op.
    ''' </summary>
    Public Sub Set_DELTA_L_LossParam_Defaults_ForCurrentlyUsedStructures(ByVal psngUnitsFactor As Single)
        For Each [Structure] As CStructure In Me.StructuresUsedList
            With [Structure]
                .Loss_Structure_Trace_Width_Probe_Exit = _sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor
                .Loss_Structure_Trace_Width_Lead_In = _sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor
                .Loss_Structure_Signal_Pad_Size = _sngDEFAULT_LOSS_DELTAL_SIGNALPAD_SIZE_INCH * psngUnitsFactor
                .Loss_Structure_AntiPad_Additional_Size = _sngDEFAULT_LOSS_DELTAL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor
                .Loss_Structure_Via_Hole_Size = _sngDEFAULT_LOSS_DELTAL_VIAHOLE_SIZE_INCH * psngUnitsFactor
            End With
        Next
    End Sub

    ''' <summary>
    ''' Unlike the DELTA-L routine, this one also resets the trace separation, so all six loss
    ''' values on each selected structure are replaced. Example: a factor of 25.4 turns each inch
    ''' default into millimetres.
    ''' </summary>
    Public Sub Set_SET2DIL_LossParam_Defaults_ForCurrentlyUsedStructures(ByVal psngUnitsFactor As Single)

        For Each [Structure] As CStructure In Me.StructuresUsedList
            With [Structure]
                .Loss_Structure_Trace_Width_Probe_Exit = _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor
                .Loss_Structure_Trace_Width_Lead_In = _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor
                .Loss_Structure_Signal_Pad_Size = _sngDEFAULT_LOSS_SET2DIL_SIGNALPAD_SIZE_INCH * psngUnitsFactor
                .Loss_Structure_AntiPad_Additional_Size = _sngDEFAULT_LOSS_SET2DIL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor
                .Loss_Structure_Via_Hole_Size = _sngDEFAULT_LOSS_SET2DIL_VIAHOLE_SIZE_INCH * psngUnitsFactor
                .Loss_Structure_SET2SEIL_Trace_Separation = _sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH * psngUnitsFactor
            End With
        Next
    End Sub

    ''' <summary>
    ''' Works in two passes: it first divides every value by the source multiplier to get inches,
    ''' then multiplies by the target multiplier. Example: a width of 5 mils to MM gives 5 / 1000 =
    ''' 0.005 inch, then 0.005 * 25.4 = 0.127 mm. The arithmetic is in Single, so repeated round
    ''' trips can drift in the last digits.
    ''' </summary>
    Public Sub ConvertUnits_UserSelectedStructures(ByVal UnitsFrom As Metrics.CUnits.eUNITS, ByVal UnitsTo As Metrics.CUnits.eUNITS)
        Dim sngFromMultiplier As Single
        Dim sngToMultiplier As Single

        ' An enum value not listed here leaves sngFromMultiplier at 0. Single division by zero
        ' then gives infinity or NaN instead of raising an exception.
        Select Case UnitsFrom
            Case Metrics.CUnits.eUNITS.INCH
                sngFromMultiplier = _sngMULTIPLIER_INCH

            Case Metrics.CUnits.eUNITS.MICRONS
                sngFromMultiplier = _sngMULTIPLIER_MICRON

            Case Metrics.CUnits.eUNITS.MM
                sngFromMultiplier = _sngMULTIPLIER_MILLIMETER

            Case Metrics.CUnits.eUNITS.MILS
                sngFromMultiplier = _sngMULTIPLIER_THOU_MILS

            Case Metrics.CUnits.eUNITS.PIXEL
                sngFromMultiplier = _sngMULTIPLIER_PIXEL

        End Select

        ' This first pass must finish before the multiplier step, because the multiplication
        ' assumes every value is already in inches.
        For i As Integer = 0 To Me._structuresUsedList.Count - 1
            With Me._structuresUsedList.Item(i)
                ' The conversion covers only these eight geometry values and the six loss values
                ' below; any other dimension on CStructure is not rescaled here.
                .Structure_W1 = .Structure_W1 / sngFromMultiplier
                .Structure_W2 = .Structure_W2 / sngFromMultiplier
                .Structure_S1 = .Structure_S1 / sngFromMultiplier
                .Structure_G1 = .Structure_G1 / sngFromMultiplier
                .Structure_G2 = .Structure_G2 / sngFromMultiplier
                .Structure_D1 = .Structure_D1 / sngFromMultiplier
                .Structure_T1 = .Structure_T1 / sngFromMultiplier
                .Structure_O1 = .Structure_O1 / sngFromMultiplier

                .Loss_Structure_Trace_Width_Probe_Exit = .Loss_Structure_Trace_Width_Probe_Exit / sngFromMultiplier
                .Loss_Structure_Trace_Width_Lead_In = .Loss_Structure_Trace_Width_Lead_In / sngFromMultiplier
                .Loss_Structure_Signal_Pad_Size = .Loss_Structure_Signal_Pad_Size / sngFromMultiplier
                .Loss_Structure_AntiPad_Additional_Size = .Loss_Structure_AntiPad_Additional_Size / sngFromMultiplier
                .Loss_Structure_Via_Hole_Size = .Loss_Structure_Via_Hole_Size / sngFromMultiplier
                .Loss_Structure_SET2SEIL_Trace_Separation = .Loss_Structure_SET2SEIL_Trace_Separation / sngFromMultiplier
            End With
        Next

        ' A target value not listed here leaves sngToMultiplier at 0, and the second pass then
        ' sets every converted value to zero.
        Select Case UnitsTo
            Case Metrics.CUnits.eUNITS.INCH
                sngToMultiplier = _sngMULTIPLIER_INCH

            Case Metrics.CUnits.eUNITS.MICRONS
                sngToMultiplier = _sngMULTIPLIER_MICRON

            Case Metrics.CUnits.eUNITS.MM
                sngToMultiplier = _sngMULTIPLIER_MILLIMETER

            Case Metrics.CUnits.eUNITS.MILS
                sngToMultiplier = _sngMULTIPLIER_THOU_MILS

            Case Metrics.CUnits.eUNITS.PIXEL
                sngToMultiplier = _sngMULTIPLIER_PIXEL

        End Select

        ' The second pass scales the inch values into the target unit. When UnitsFrom equals
        ' UnitsTo, the values are unchanged apart from Single rounding.
        For i As Integer = 0 To Me._structuresUsedList.Count - 1
            With Me._structuresUsedList.Item(i)
                .Structure_W1 = .Structure_W1 * sngToMultiplier
                .Structure_W2 = .Structure_W2 * sngToMultiplier
                .Structure_S1 = .Structure_S1 * sngToMultiplier
                .Structure_G1 = .Structure_G1 * sngToMultiplier
                .Structure_G2 = .Structure_G2 * sngToMultiplier
                .Structure_D1 = .Structure_D1 * sngToMultiplier
                .Structure_T1 = .Structure_T1 * sngToMultiplier
                .Structure_O1 = .Structure_O1 * sngToMultiplier

                .Loss_Structure_Trace_Width_Probe_Exit = .Loss_Structure_Trace_Width_Probe_Exit * sngToMultiplier
                .Loss_Structure_Trace_Width_Lead_In = .Loss_Structure_Trace_Width_Lead_In * sngToMultiplier
                .Loss_Structure_Signal_Pad_Size = .Loss_Structure_Signal_Pad_Size * sngToMultiplier
                .Loss_Structure_AntiPad_Additional_Size = .Loss_Structure_AntiPad_Additional_Size * sngToMultiplier
                .Loss_Structure_Via_Hole_Size = .Loss_Structure_Via_Hole_Size * sngToMultiplier
                .Loss_Structure_SET2SEIL_Trace_Separation = .Loss_Structure_SET2SEIL_Trace_Separation * sngToMultiplier
            End With
        Next

    End Sub

    ''' <summary>
    ''' Follows the same divide-then-multiply scheme as ConvertUnits_UserSelectedStructures, but
    ''' runs over the master list. Only structures already added to the master list are affected.
    ''' </summary>
    Public Sub ConvertUnits_MasterCollectionStructures(ByVal UnitsFrom As Metrics.CUnits.eUNITS, ByVal UnitsTo As Metrics.CUnits.eUNITS)
        Dim sngFromMultiplier As Single
        Dim sngToMultiplier As Single

        ' As in the used-list version, an unlisted source unit leaves the multiplier at 0, which
        ' turns the divided values into infinity or NaN.
        Select Case UnitsFrom
            Case Metrics.CUnits.eUNITS.INCH
                sngFromMultiplier = _sngMULTIPLIER_INCH

            Case Metrics.CUnits.eUNITS.MICRONS
                sngFromMultiplier = _sngMULTIPLIER_MICRON

            Case Metrics.CUnits.eUNITS.MM
                sngFromMultiplier = _sngMULTIPLIER_MILLIMETER

            Case Metrics.CUnits.eUNITS.MILS
                sngFromMultiplier = _sngMULTIPLIER_THOU_MILS

            Case Metrics.CUnits.eUNITS.PIXEL
                sngFromMultiplier = _sngMULTIPLIER_PIXEL

        End Select

        ' Returns every master structure to inches first; the target factor is applied only in the
        ' loop after the next Select Case.
        For i As Integer = 0 To Me._structuresMasterList.Count - 1
            With Me._structuresMasterList.Item(i)
                .Structure_W1 = .Structure_W1 / sngFromMultiplier
                .Structure_W2 = .Structure_W2 / sngFromMultiplier
                .Structure_S1 = .Structure_S1 / sngFromMultiplier
                .Structure_G1 = .Structure_G1 / sngFromMultiplier
                .Structure_G2 = .Structure_G2 / sngFromMultiplier
                .Structure_D1 = .Structure_D1 / sngFromMultiplier
                .Structure_T1 = .Structure_T1 / sngFromMultiplier
                .Structure_O1 = .Structure_O1 / sngFromMultiplier

                .Loss_Structure_Trace_Width_Probe_Exit = .Loss_Structure_Trace_Width_Probe_Exit / sngFromMultiplier
                .Loss_Structure_Trace_Width_Lead_In = .Loss_Structure_Trace_Width_Lead_In / sngFromMultiplier
                .Loss_Structure_Signal_Pad_Size = .Loss_Structure_Signal_Pad_Size / sngFromMultiplier
                .Loss_Structure_AntiPad_Additional_Size = .Loss_Structure_AntiPad_Additional_Size / sngFromMultiplier
                .Loss_Structure_Via_Hole_Size = .Loss_Structure_Via_Hole_Size / sngFromMultiplier
                .Loss_Structure_SET2SEIL_Trace_Separation = .Loss_Structure_SET2SEIL_Trace_Separation / sngFromMultiplier
            End With
        Next

        ' An unlisted target unit leaves this factor at 0, so every converted master value would
        ' become zero.
        Select Case UnitsTo
            Case Metrics.CUnits.eUNITS.INCH
                sngToMultiplier = _sngMULTIPLIER_INCH

            Case Metrics.CUnits.eUNITS.MICRONS
                sngToMultiplier = _sngMULTIPLIER_MICRON

            Case Metrics.CUnits.eUNITS.MM
                sngToMultiplier = _sngMULTIPLIER_MILLIMETER

            Case Metrics.CUnits.eUNITS.MILS
                sngToMultiplier = _sngMULTIPLIER_THOU_MILS

            Case Metrics.CUnits.eUNITS.PIXEL
                sngToMultiplier = _sngMULTIPLIER_PIXEL

        End Select

        ' Scales the inch values into the requested unit. For example, 0.005 inch becomes 127 with
        ' the MICRONS factor of 25400.
        For i As Integer = 0 To Me._structuresMasterList.Count - 1
            With Me._structuresMasterList.Item(i)
                .Structure_W1 = .Structure_W1 * sngToMultiplier
                .Structure_W2 = .Structure_W2 * sngToMultiplier
                .Structure_S1 = .Structure_S1 * sngToMultiplier
                .Structure_G1 = .Structure_G1 * sngToMultiplier
                .Structure_G2 = .Structure_G2 * sngToMultiplier
                .Structure_D1 = .Structure_D1 * sngToMultiplier
                .Structure_T1 = .Structure_T1 * sngToMultiplier
                .Structure_O1 = .Structure_O1 * sngToMultiplier

                .Loss_Structure_Trace_Width_Probe_Exit = .Loss_Structure_Trace_Width_Probe_Exit * sngToMultiplier
                .Loss_Structure_Trace_Width_Lead_In = .Loss_Structure_Trace_Width_Lead_In * sngToMultiplier
                .Loss_Structure_Signal_Pad_Size = .Loss_Structure_Signal_Pad_Size * sngToMultiplier
                .Loss_Structure_AntiPad_Additional_Size = .Loss_Structure_AntiPad_Additional_Size * sngToMultiplier
                .Loss_Structure_Via_Hole_Size = .Loss_Structure_Via_Hole_Size * sngToMultiplier
                .Loss_Structure_SET2SEIL_Trace_Separation = .Loss_Structure_SET2SEIL_Trace_Separation * sngToMultiplier
            End With
        Next
    End Sub

    ''' <summary>
    ''' The order of these calls matters. The structures must be in the master list before
    ''' ConvertUnits_MasterCollectionStructures, because that routine only walks the list. The
    ''' conversion is told the values start in INCH, so the defaults must be in place and still in
    ''' inches when it runs.
    ''' </summary>
    Public Sub InitialiseAll(ByVal Current_Units As Metrics.CUnits.eUNITS)
        SetStructureImageThumbnails()
        SetStructureNames()
        SetStructureNumbers()
        SetStructureType()
        SetStructureDisplayType()
        AddStructuresToMasterCollection()
        SetMasterCollectionStructureParameterDefaults()

        ' Rescales the inch defaults into Current_Units before the parameter file is read, so
        ' ReadStructureParamFile works on values already in the caller's units.
        ConvertUnits_MasterCollectionStructures(Metrics.CUnits.eUNITS.INCH, Current_Units)

        ' Receives the same units the master list has just been converted to.
        ReadStructureParamFile(Current_Units)

        ' Clears the selection last, so the object always starts with no selected structures,
        ' whatever the earlier steps may have placed in the list.
        Me._structuresUsedList.Clear()
    End Sub

End Class
