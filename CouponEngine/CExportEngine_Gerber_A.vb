' Writes a set of RS-274X Gerber files for the coupon held by the engine reference: one copper
' file per stackup layer, upper and lower ident files in IDENT text mode, an outline file, an
' optional drill file, and a top and bottom soldermask or coverlay pair. Export_RS274X first runs
' Generate_Apertures_And_DCodes, whose Process_ functions turn each engine list into position
' arrays plus one shared aperture table, passing a running D-code counter along. The Build_
' functions then turn one array entry into Gerber text. Every file repeats the whole aperture
' table, so a D-code names the same aperture everywhere.
Option Explicit On
Imports Metrics
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' All position arrays and the aperture table grow the same way: the slot at UBound is an empty
''' placeholder, a Process_ function fills that slot and then grows the array by one. An array
''' holding N entries therefore has UBound N, and the writers loop from 0 to UBound - 1 so the empty
''' placeholder is never written to a file.
''' </summary>
Public NotInheritable Class CExportEngine_Gerber_A
    ''' <summary>
    ''' First D-code number handed out. Gerber reserves the low D numbers for commands such as D01,
    ''' D02 and D03, so apertures are numbered from here. The first new aperture, which comes from
    ''' the coupon outline when one exists, is written as D10 and each later new aperture takes the
    ''' next number.
    ''' </summary>
    Const INT_STARTING_DCODE As Integer = 10
    ''' <summary>
    ''' Source of every list, the stackup, the units and the drawing and text modes read by this
    ''' class; it is assigned only in the constructor and only read afterwards.
    ''' </summary>
    Private _CEngineRef As CCouponEngine
    ''' <summary>
    ''' Copied from the export argument before the D-code pass runs, because Process_SignalPads
    ''' reads this field, not a parameter, when deciding whether inner plane-layer pads get an
    ''' entry.
    ''' </summary>
    Private _blnSuppressRedundantInnerLayerPads As Boolean


    ''' <summary>
    ''' Stores the engine and gives each array its single empty slot at index 0. The Process_
    ''' functions write into the slot at UBound before growing, so each array must already exist
    ''' with that one slot before Generate_Apertures_And_DCodes is called.
    ''' </summary>
    Public Sub New(ByRef a_ce As CCouponEngine)
        _CEngineRef = a_ce

        ReDim _apertures_DCode_Array(0)
        ReDim _holesDCodeArray(0)
        ReDim _signalPadsDCodeArray(0)
        ReDim _CoplanargroundPadsDCodeArray(0)
        ReDim _GroundPadsDCodeArray(0)
        ReDim _AntiPadsDCodeArray(0)
        ReDim _thievingPadsDCodeArray(0)
        ReDim _groundContactPadsDCodeArray(0)
        ReDim _traceDCodeArray(0)
        ReDim _groundContactTraceDCodeArray(0)
        ReDim _antiTraceDCodeArray(0)
        ReDim _crosshairDCodeArray(0)
        ReDim _planes_Trace_DCodeArray(0)
        ReDim _planes_Pads_DCodeArray(0)
        ReDim _textDCodeArray(0)
        ReDim _couponOutlineDCodeArray(0)
        ReDim _soldermask_CoverlayPads_And_Holes_DCodeArray(0)
        ReDim _soldermask_CoverlayTracesDCodeArray(0)
    End Sub

    ''' <summary>
    ''' Builds the D-code tables and then writes files in a fixed order: copper layers, ident files
    ''' in IDENT text mode, the outline, the drill file when requested, then the soldermask or
    ''' coverlay pair chosen by eCoatingType. Each name is strBaseFilename plus a suffix plus
    ''' GerberFile_Extension; copper files add the layer number, so base cpn, suffix _L, layer 3 and
    ''' extension .gbr give cpn_L3.gbr. Every writer opens with append set to False, so existing
    ''' files are overwritten, and writes ASCII.
    ''' </summary>
    Public Sub Export_RS274X(ByVal strBaseFilename As String, ByVal GerberFile_Layer_Suffix As String, ByVal GerberFile_Soldermask_Top_Suffix As String, ByVal GerberFile_Soldermask_Bottom_Suffix As String, ByVal GerberFile_Coverlay_Top_Suffix As String, ByVal GerberFile_Coverlay_Bottom_Suffix As String, ByVal GerberFile_Drill_Suffix As String, ByVal GerberFile_Coupon_Outline_Suffix As String, ByVal GerberExport_A_IdentUpper_Suffix As String, ByVal GerberExport_A_IdentLower_Suffix As String, ByVal GerberFile_Extension As String, ByVal blnIncludeDrillFile As Boolean, ByVal blnSuppressRedundantInnerLayerPads As Boolean, ByVal eCoatingType As eCOATING_TYPE)
        ' Must be stored before the next call, since Process_SignalPads reads the field while the
        ' tables are generated.
        _blnSuppressRedundantInnerLayerPads = blnSuppressRedundantInnerLayerPads
        ' Fills the aperture table and every position array. All the Build_ functions below read
        ' only those arrays, so this has to run before any file is opened.
        Generate_Apertures_And_DCodes()
        ' Factor from engine units to millimetres. It is applied to every coordinate and every
        ' aperture size, because every file declares millimetres in its %MOMM*% header.
        Dim sngMultiplicationFactor As Single = GetUnits_Multiplier()

        Dim strOutputFilename As String = String.Empty
        Dim strAperture As String = String.Empty
        Dim strHoles As String = String.Empty
        Dim strCoupon As String = String.Empty

        ' The first and last layer numbers decide which crosshairs and text go to the upper and
        ' lower ident files and which pads go to the top and bottom soldermask or coverlay files.
        Dim lngFirstLayerNumber As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        Dim lngLastLayerNumber As Integer = _CEngineRef.StackupRef.LastLayerNumber

        ' Per-layer state handed to the Build_ functions: whether the layer is drawn as a plane
        ' and, if so, whether its plane polarity is negative. The trace, pad and anti-feature
        ' builders choose %LPD or %LPC from these two values.
        Dim blnIsLayerAPlane As Boolean = False
        Dim blnPlaneIsNeg As Boolean = False

        ' One copper file per LayersList entry, named by its LayerNumber. A feature is written to
        ' a copper file only when its stored Layer equals that number, so a feature on a layer
        ' missing from LayersList appears in no copper file.
        For i As Integer = 0 To _CEngineRef.StackupRef.LayersList.Count - 1
            Dim intLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(i).LayerNumber

            strOutputFilename = strBaseFilename & GerberFile_Layer_Suffix & CStr(intLayerNumber) & GerberFile_Extension

            ' A plane layer, or a mixed layer processed as a plane, sets the plane flag and looks
            ' up its polarity with IsPlaneNegative; a signal layer, or a mixed layer processed as
            ' signal, clears both flags. The first-layer, last-layer and inner-layer branches
            ' apply the same two tests.
            If intLayerNumber = lngFirstLayerNumber Then
                If _CEngineRef.IsPlaneLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                    blnIsLayerAPlane = True
                    blnPlaneIsNeg = IsPlaneNegative(intLayerNumber)

                ElseIf _CEngineRef.IsSignalLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                    blnIsLayerAPlane = False
                    blnPlaneIsNeg = False
                End If
            ElseIf intLayerNumber = lngLastLayerNumber Then
                If _CEngineRef.IsPlaneLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                    blnIsLayerAPlane = True
                    blnPlaneIsNeg = IsPlaneNegative(intLayerNumber)

                ElseIf _CEngineRef.IsSignalLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                    blnIsLayerAPlane = False
                    blnPlaneIsNeg = False
                End If
            Else
                If _CEngineRef.IsPlaneLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                    blnIsLayerAPlane = True
                    blnPlaneIsNeg = IsPlaneNegative(intLayerNumber)

                ElseIf _CEngineRef.IsSignalLayer(intLayerNumber) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                    blnIsLayerAPlane = False
                    blnPlaneIsNeg = False
                End If
            End If

            ' %MOMM*% selects millimetres, %FSLAX44Y44*% selects omitted leading zeros and
            ' absolute coordinates with four integer and four decimal digits, %OFA0B0*% sets a
            ' zero offset and %SFA1.0B1.0*% a scale of one. The coordinate strings built by the
            ' Build_ functions rely on exactly four decimals.
            Dim swOutput As New IO.StreamWriter(strOutputFilename, False, Encoding.ASCII)
            swOutput.WriteLine("%MOMM*%")
            swOutput.WriteLine("%FSLAX44Y44*%")
            swOutput.WriteLine("%OFA0B0*%")
            swOutput.WriteLine("%SFA1.0B1.0*%")

            ' Writes the whole aperture table, not just the apertures this layer uses, so every
            ' file defines every D-code produced by the D-code pass and a G54 line never refers to
            ' an undefined aperture.
            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swOutput.WriteLine(strAperture)
            Next

            ' Planes are written first so that clear features written later can cut into them.
            ' PlaneDrawMode picks stroked planes or flashed rectangles, the same test
            ' Generate_Apertures_And_DCodes used, so only the array filled by the D-code pass is
            ' read here.
            Dim strPlaneLine As String = String.Empty
            If _CEngineRef.PlaneDrawMode = ePLANE_DRAW_MODE.AS_TRACE Then
                For j As Integer = 0 To UBound(_planes_Trace_DCodeArray) - 1
                    If _planes_Trace_DCodeArray(j).Layer = intLayerNumber Then
                        strPlaneLine = Build_Planes_Trace_DCode_String(j, sngMultiplicationFactor, blnPlaneIsNeg)
                        swOutput.WriteLine(strPlaneLine)
                    End If
                Next
            Else
                For j As Integer = 0 To UBound(_planes_Pads_DCodeArray) - 1
                    If _planes_Pads_DCodeArray(j).Layer = intLayerNumber Then
                        strPlaneLine = Build_Planes_Pads_DCode_String(j, sngMultiplicationFactor, blnPlaneIsNeg)
                        swOutput.WriteLine(strPlaneLine)
                    End If
                Next
            End If

            ' Ground contact pads and traces are always written dark and come before the anti-pads
            ' and anti-traces, so an anti-feature that overlaps one of them on the same layer
            ' clears that part of it.
            Dim strGroundContactPad As String = String.Empty
            For j As Integer = 0 To UBound(_groundContactPadsDCodeArray) - 1
                If _groundContactPadsDCodeArray(j).Layer = intLayerNumber Then
                    strGroundContactPad = Build_GroundContactPads_DCode_String(j, sngMultiplicationFactor)
                    swOutput.WriteLine(strGroundContactPad)
                End If
            Next

            Dim strGroundContactTrace As String = String.Empty
            For j As Integer = 0 To UBound(_groundContactTraceDCodeArray) - 1
                If _groundContactTraceDCodeArray(j).Layer = intLayerNumber Then
                    strGroundContactTrace = Build_GroundContactTraces_DCode_String(j, sngMultiplicationFactor)
                    swOutput.WriteLine(strGroundContactTrace)
                End If
            Next

            ' Anti-pads and anti-traces come after the planes and before traces and pads. On a
            ' signal layer or positive plane they are clear, so they cut holes in what came
            ' before, and the traces and pads written afterwards are drawn dark over the cut.
            ' Moving them after the pads would erase the pads.
            Dim strAntiPad As String = String.Empty
            For j As Integer = 0 To UBound(_AntiPadsDCodeArray) - 1
                If _AntiPadsDCodeArray(j).Layer = intLayerNumber Then
                    strAntiPad = Build_AntiPads_DCode_String(j, sngMultiplicationFactor, blnIsLayerAPlane, blnPlaneIsNeg)
                    swOutput.WriteLine(strAntiPad)
                End If
            Next

            Dim strAntiTrace As String = String.Empty
            For j As Integer = 0 To UBound(_antiTraceDCodeArray) - 1
                If _antiTraceDCodeArray(j).Layer = intLayerNumber Then
                    strAntiTrace = Build_AntiTraces_DCode_String(j, sngMultiplicationFactor, blnIsLayerAPlane, blnPlaneIsNeg)
                    swOutput.WriteLine(strAntiTrace)
                End If
            Next

            ' Traces take the opposite polarity from the anti-features in every case: dark on
            ' signal and positive plane layers, clear on negative plane layers.
            Dim strTraces As String = String.Empty
            For j As Integer = 0 To UBound(_traceDCodeArray) - 1
                If _traceDCodeArray(j).Layer = intLayerNumber Then
                    strTraces = Build_Traces_DCode_String(j, sngMultiplicationFactor, blnIsLayerAPlane, blnPlaneIsNeg)
                    swOutput.WriteLine(strTraces)
                End If
            Next

            ' In COPPER mode, text is drawn into the copper file of its own layer. In IDENT mode it
            ' goes into the ident files further down.
            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then
                ' Text carries its own polarity per line, so this block does not pass the layer
                ' flags.
                Dim strText As String = String.Empty
                For j As Integer = 0 To UBound(_textDCodeArray) - 1
                    If _textDCodeArray(j).Layer = intLayerNumber Then
                        strText = Build_Text_DCode_String(j, sngMultiplicationFactor)
                        swOutput.WriteLine(strText)
                    End If
                Next
            End If

            ' Signal and ground pads use the same layer-dependent polarity as traces; coplanar
            ' ground and thieving pads, written after them, are always dark.
            Dim strSignalPad As String = String.Empty
            For j As Integer = 0 To UBound(_signalPadsDCodeArray) - 1
                If _signalPadsDCodeArray(j).Layer = intLayerNumber Then
                    strSignalPad = Build_SignalPads_DCode_String(j, sngMultiplicationFactor, blnIsLayerAPlane, blnPlaneIsNeg)
                    swOutput.WriteLine(strSignalPad)
                End If
            Next

            Dim strGroundPad As String = String.Empty
            For j As Integer = 0 To UBound(_GroundPadsDCodeArray) - 1
                If _GroundPadsDCodeArray(j).Layer = intLayerNumber Then
                    strGroundPad = Build_GroundPads_DCode_String(j, sngMultiplicationFactor, blnIsLayerAPlane, blnPlaneIsNeg)
                    swOutput.WriteLine(strGroundPad)
                End If
            Next

            Dim strCoplanarGroundPad As String = String.Empty
            For j As Integer = 0 To UBound(_CoplanargroundPadsDCodeArray) - 1
                If _CoplanargroundPadsDCodeArray(j).Layer = intLayerNumber Then
                    strCoplanarGroundPad = Build_CoplanarGroundPads_DCode_String(j, sngMultiplicationFactor)
                    swOutput.WriteLine(strCoplanarGroundPad)
                End If
            Next


            Dim strThievingPad As String = String.Empty
            For j As Integer = 0 To UBound(_thievingPadsDCodeArray) - 1
                If _thievingPadsDCodeArray(j).Layer = intLayerNumber Then
                    strThievingPad = Build_ThievingPads_DCode_String(j, sngMultiplicationFactor)
                    swOutput.WriteLine(strThievingPad)
                End If
            Next

            ' M02* ends the Gerber program for this layer; closing the writer flushes the file
            ' before the next layer's file is opened.
            swOutput.WriteLine(End_Of_Program_Marker)

            swOutput.Close()
        Next


        ' Ident files are produced only in IDENT text mode. The upper file takes crosshair lines
        ' and text whose Layer is the first layer number, the lower file takes those on the last
        ' layer number, and crosshairs or text on any other layer appear in neither.
        If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
            Dim strGerberFile_Id_Upper As String = strBaseFilename & GerberExport_A_IdentUpper_Suffix & GerberFile_Extension
            Dim swIdentUpper As New IO.StreamWriter(strGerberFile_Id_Upper, False, Encoding.ASCII)
            swIdentUpper.WriteLine("%MOMM*%")
            swIdentUpper.WriteLine("%FSLAX44Y44*%")
            swIdentUpper.WriteLine("%OFA0B0*%")
            swIdentUpper.WriteLine("%SFA1.0B1.0*%")

            ' The aperture table is repeated so the ident file's G54 selections resolve on their
            ' own.
            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swIdentUpper.WriteLine(strAperture)
            Next

            Dim strCrosshairLine As String = String.Empty
            For j As Integer = 0 To UBound(_crosshairDCodeArray) - 1
                ' Crosshair polarity is not chosen from this file's layer;
                ' Build_Crosshair_DCode_String decides it from layer number 1 for both ident
                ' files.
                If _crosshairDCodeArray(j).Layer = lngFirstLayerNumber Then
                    strCrosshairLine = Build_Crosshair_DCode_String(j, sngMultiplicationFactor)
                    swIdentUpper.WriteLine(strCrosshairLine)
                End If
            Next

            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
                Dim strText As String = String.Empty
                For j As Integer = 0 To UBound(_textDCodeArray) - 1
                    If _textDCodeArray(j).Layer = lngFirstLayerNumber Then
                        strText = Build_Text_DCode_String(j, sngMultiplicationFactor)
                        swIdentUpper.WriteLine(strText)
                    End If
                Next
            End If
            swIdentUpper.WriteLine(End_Of_Program_Marker)
            swIdentUpper.Close()
        End If

        If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
            ' Same layout as the upper ident file, filtered on the last layer number instead of
            ' the first.
            Dim strGerberFile_Id_Lower As String = strBaseFilename & GerberExport_A_IdentLower_Suffix & GerberFile_Extension
            Dim swIdentLower As New IO.StreamWriter(strGerberFile_Id_Lower, False, Encoding.ASCII)
            swIdentLower.WriteLine("%MOMM*%")
            swIdentLower.WriteLine("%FSLAX44Y44*%")
            swIdentLower.WriteLine("%OFA0B0*%")
            swIdentLower.WriteLine("%SFA1.0B1.0*%")

            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swIdentLower.WriteLine(strAperture)
            Next

            Dim strCrosshairLine As String = String.Empty
            For j As Integer = 0 To UBound(_crosshairDCodeArray) - 1
                If _crosshairDCodeArray(j).Layer = lngLastLayerNumber Then
                    strCrosshairLine = Build_Crosshair_DCode_String(j, sngMultiplicationFactor)
                    swIdentLower.WriteLine(strCrosshairLine)
                End If
            Next

            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
                Dim strText As String = String.Empty
                For j As Integer = 0 To UBound(_textDCodeArray) - 1
                    If _textDCodeArray(j).Layer = lngLastLayerNumber Then
                        strText = Build_Text_DCode_String(j, sngMultiplicationFactor)
                        swIdentLower.WriteLine(strText)
                    End If
                Next
            End If
            swIdentLower.WriteLine(End_Of_Program_Marker)
            swIdentLower.Close()
        End If


        ' The outline file is written on every export and takes every outline segment with no
        ' layer filter; Process_CouponOutline stores Layer 0 for all of them.
        Dim strCoupon_Outline_File As String = strBaseFilename & GerberFile_Coupon_Outline_Suffix & GerberFile_Extension
        Dim swCoupon_outline As New IO.StreamWriter(strCoupon_Outline_File, False, Encoding.ASCII)
        swCoupon_outline.WriteLine("%MOMM*%")
        swCoupon_outline.WriteLine("%FSLAX44Y44*%")
        swCoupon_outline.WriteLine("%OFA0B0*%")
        swCoupon_outline.WriteLine("%SFA1.0B1.0*%")
        For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
            strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
            swCoupon_outline.WriteLine(strAperture)
        Next
        For j As Integer = 0 To UBound(_couponOutlineDCodeArray) - 1
            strCoupon = Build_CouponOutline_DCode_String(j, sngMultiplicationFactor)
            swCoupon_outline.WriteLine(strCoupon)
        Next
        swCoupon_outline.WriteLine(End_Of_Program_Marker)
        swCoupon_outline.Close()

        ' The drill image is also a Gerber file: each hole becomes one flash of its hole-sized
        ' aperture. Holes are not filtered by layer, so a single file holds every hole from
        ' HoleList.
        If blnIncludeDrillFile = True Then
            Dim strDrill_File As String = strBaseFilename & GerberFile_Drill_Suffix & GerberFile_Extension
            Dim swDrill As New IO.StreamWriter(strDrill_File, False, Encoding.ASCII)

            swDrill.WriteLine("%MOMM*%")
            swDrill.WriteLine("%FSLAX44Y44*%")
            swDrill.WriteLine("%OFA0B0*%")
            swDrill.WriteLine("%SFA1.0B1.0*%")

            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swDrill.WriteLine(strAperture)
            Next

            Dim strHole As String = String.Empty
            For j As Integer = 0 To UBound(_holesDCodeArray) - 1
                strHole = Build_Holes_DCode_String(j, sngMultiplicationFactor)
                swDrill.WriteLine(strHole)
            Next

            swDrill.WriteLine(End_Of_Program_Marker)
            swDrill.Close()
        End If

        ' Soldermask and coverlay output are produced by the same steps and differ only in their
        ' filename suffixes. The top and bottom files are opened together so one pass over each
        ' array can route every opening to its side.
        If eCoatingType = eCOATING_TYPE.SOLDERMASK Then
            Dim strOutputFilenameTOP As String = strBaseFilename & GerberFile_Soldermask_Top_Suffix & GerberFile_Extension
            Dim strOutputFilenameBOTTOM As String = strBaseFilename & GerberFile_Soldermask_Bottom_Suffix & GerberFile_Extension
            Dim swTopOutput As New IO.StreamWriter(strOutputFilenameTOP, False, Encoding.ASCII)
            Dim swBottomOutput As New IO.StreamWriter(strOutputFilenameBOTTOM, False, Encoding.ASCII)


            swTopOutput.WriteLine("%MOMM*%")
            swTopOutput.WriteLine("%FSLAX44Y44*%")
            swTopOutput.WriteLine("%OFA0B0*%")
            swTopOutput.WriteLine("%SFA1.0B1.0*%")


            swBottomOutput.WriteLine("%MOMM*%")
            swBottomOutput.WriteLine("%FSLAX44Y44*%")
            swBottomOutput.WriteLine("%OFA0B0*%")
            swBottomOutput.WriteLine("%SFA1.0B1.0*%")

            ' One pass writes the same aperture definitions to both sides, so top and bottom share
            ' D-code meanings.
            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swTopOutput.WriteLine(strAperture)
                swBottomOutput.WriteLine(strAperture)

            Next

            Dim strPad As String = String.Empty
            Dim strTrace As String = String.Empty
            ' Index-hole openings are tested first and go to both sides whatever their Layer.
            ' Other openings go top when on the first layer number and bottom when on the last;
            ' with layers 1 to 6, a pad on 1 goes top, on 6 bottom, and on 3 to neither file.
            For j As Integer = 0 To UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) - 1
                strPad = Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(j, sngMultiplicationFactor)
                If _soldermask_CoverlayPads_And_Holes_DCodeArray(j).IsHole = True Then
                    swTopOutput.WriteLine(strPad)
                    swBottomOutput.WriteLine(strPad)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(j).Layer = lngFirstLayerNumber Then
                    swTopOutput.WriteLine(strPad)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(j).Layer = lngLastLayerNumber Then
                    swBottomOutput.WriteLine(strPad)
                End If
            Next

            ' Mask traces have no hole case, so only their Layer decides top, bottom or neither.
            For j As Integer = 0 To UBound(_soldermask_CoverlayTracesDCodeArray) - 1
                strTrace = Build_Soldermask_Coverlay_Traces_DCode_String(j, sngMultiplicationFactor)
                If _soldermask_CoverlayTracesDCodeArray(j).Layer = lngFirstLayerNumber Then
                    swTopOutput.WriteLine(strTrace)
                ElseIf _soldermask_CoverlayTracesDCodeArray(j).Layer = lngLastLayerNumber Then
                    swBottomOutput.WriteLine(strTrace)
                End If
            Next


            swTopOutput.WriteLine(End_Of_Program_Marker)
            swTopOutput.Close()

            swBottomOutput.WriteLine(End_Of_Program_Marker)
            swBottomOutput.Close()
        End If

        ' Runs only when eCoatingType is COVERLAY and writes the same content as the soldermask
        ' branch, including the Soldermask_Pad_Oversize enlargement, under the coverlay suffixes.
        If eCoatingType = eCOATING_TYPE.COVERLAY Then
            Dim strOutputFilenameTOP As String = strBaseFilename & GerberFile_Coverlay_Top_Suffix & GerberFile_Extension
            Dim strOutputFilenameBOTTOM As String = strBaseFilename & GerberFile_Coverlay_Bottom_Suffix & GerberFile_Extension
            Dim swTopOutput As New IO.StreamWriter(strOutputFilenameTOP, False, Encoding.ASCII)
            Dim swBottomOutput As New IO.StreamWriter(strOutputFilenameBOTTOM, False, Encoding.ASCII)


            swTopOutput.WriteLine("%MOMM*%")
            swTopOutput.WriteLine("%FSLAX44Y44*%")
            swTopOutput.WriteLine("%OFA0B0*%")
            swTopOutput.WriteLine("%SFA1.0B1.0*%")


            swBottomOutput.WriteLine("%MOMM*%")
            swBottomOutput.WriteLine("%FSLAX44Y44*%")
            swBottomOutput.WriteLine("%OFA0B0*%")
            swBottomOutput.WriteLine("%SFA1.0B1.0*%")

            For j As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strAperture = Build_Aperture_DCode_String(j, sngMultiplicationFactor)
                swTopOutput.WriteLine(strAperture)
                swBottomOutput.WriteLine(strAperture)

            Next

            Dim strPad As String = String.Empty
            Dim strTrace As String = String.Empty
            ' Same routing as the soldermask pair: holes to both sides, first-layer pads to top,
            ' last-layer pads to bottom, inner-layer pads dropped.
            For j As Integer = 0 To UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) - 1
                strPad = Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(j, sngMultiplicationFactor)
                If _soldermask_CoverlayPads_And_Holes_DCodeArray(j).IsHole = True Then
                    swTopOutput.WriteLine(strPad)
                    swBottomOutput.WriteLine(strPad)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(j).Layer = lngFirstLayerNumber Then
                    swTopOutput.WriteLine(strPad)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(j).Layer = lngLastLayerNumber Then
                    swBottomOutput.WriteLine(strPad)
                End If
            Next

            For j As Integer = 0 To UBound(_soldermask_CoverlayTracesDCodeArray) - 1
                strTrace = Build_Soldermask_Coverlay_Traces_DCode_String(j, sngMultiplicationFactor)
                If _soldermask_CoverlayTracesDCodeArray(j).Layer = lngFirstLayerNumber Then
                    swTopOutput.WriteLine(strTrace)
                ElseIf _soldermask_CoverlayTracesDCodeArray(j).Layer = lngLastLayerNumber Then
                    swBottomOutput.WriteLine(strTrace)
                End If
            Next


            swTopOutput.WriteLine(End_Of_Program_Marker)
            swTopOutput.Close()

            swBottomOutput.WriteLine(End_Of_Program_Marker)
            swBottomOutput.Close()
        End If

    End Sub

#Region "D-Code Generation"
    ''' <summary>
    ''' Runs every Process_ function in a fixed order, threading one D-code counter through them.
    ''' The order fixes the numbers: if all outline segments share one width they get D10 and the
    ''' first new plane size gets D11. A later feature with a size and shape already in the table
    ''' reuses that code, so a round trace as wide as a round outline also prints D10. Reordering
    ''' renumbers apertures but does not change what is drawn.
    ''' </summary>
    Private Sub Generate_Apertures_And_DCodes()
        Dim intDCode As Integer = INT_STARTING_DCODE
        intDCode = Process_CouponOutline(intDCode)

        ' Must make the same choice as the writer in Export_RS274X, which reads only the plane
        ' array matching PlaneDrawMode.
        If _CEngineRef.PlaneDrawMode = ePLANE_DRAW_MODE.AS_TRACE Then
            intDCode = Process_Planes_As_Traces(intDCode)
        Else
            intDCode = Process_Planes_As_FlashPads(intDCode)
        End If

        ' Anti-features, traces, text and crosshairs are numbered before pads, holes and
        ' soldermask openings; the soldermask functions run last, so their enlarged sizes take the
        ' highest new numbers unless they match an existing aperture.
        intDCode = Process_AntiPads(intDCode)
        intDCode = Process_AntiTraces(intDCode)
        intDCode = Process_Traces(intDCode)
        intDCode = Process_Strings(intDCode)
        intDCode = Process_CrosshairLines(intDCode)
        intDCode = Process_SignalPads(intDCode)
        intDCode = Process_GroundPads(intDCode)
        intDCode = Process_GroundContactPads(intDCode)
        intDCode = Process_GroundContactTraces(intDCode)
        intDCode = Process_CoplanarGroundPads(intDCode)
        intDCode = Process_Holes(intDCode)
        intDCode = Process_ThievingPads(intDCode)
        intDCode = Process_Soldermask_Pads_And_Holes(intDCode)
        intDCode = Process_Soldermask_PadsDrawnAsTraces(intDCode)
    End Sub

    ''' <summary>
    ''' Maps the engine unit to millimetres: 25.4 for inches, 0.0254 for mils, 0.001 for microns and
    ''' 1 for millimetres. A 10 mil width becomes 0.254 mm and 2 inches become 50.8 mm. A unit
    ''' matching none of the four leaves the Single at its default of zero.
    ''' </summary>
    Private Function GetUnits_Multiplier() As Single
        Dim sngMultiplicationFactor As Single
        If _CEngineRef.Units = Metrics.CUnits.eUNITS.INCH Then
            sngMultiplicationFactor = 25.4F 'convert to mm (Gerber is reading Metric file)
        ElseIf _CEngineRef.Units = Metrics.CUnits.eUNITS.MICRONS Then
            sngMultiplicationFactor = 0.001F
        ElseIf _CEngineRef.Units = Metrics.CUnits.eUNITS.MILS Then
            sngMultiplicationFactor = 0.0254F
        ElseIf _CEngineRef.Units = Metrics.CUnits.eUNITS.MM Then
            sngMultiplicationFactor = 1.0F
        End If
        Return sngMultiplicationFactor
    End Function

    ''' <summary>
    ''' Returns three CRLF-separated lines for one anti-trace: a polarity line, a G54 aperture
    ''' select, then a D02 move to the start point and a D01 draw to the end point. It is dark only
    ''' on a negative plane layer and clear otherwise, always the opposite of
    ''' Build_Traces_DCode_String on the same layer.
    ''' </summary>
    Private Function Build_AntiTraces_DCode_String(ByRef a_antitracesDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String
        Dim sb As New StringBuilder(String.Empty)

        If isPlaneLayer = True Then
            If PlaneIsNeg = True Then
                sb.Append("%LPD*%" & vbCrLf)
            Else
                sb.Append("%LPC*%" & vbCrLf)
            End If
        Else
            sb.Append("%LPC*%" & vbCrLf)
        End If

        ' G54 followed by the stored D-code string, for example G54D12*, selects the aperture for
        ' the stroke that follows.
        sb.Append("G54" & _antiTraceDCodeArray(a_antitracesDCodeIndex).DCode & "*" & vbCrLf)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()


        ' Engine coordinates are converted to millimetres before formatting, matching the %MOMM*%
        ' header.
        Dim sngStartPosX As Single = _antiTraceDCodeArray(a_antitracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _antiTraceDCodeArray(a_antitracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _antiTraceDCodeArray(a_antitracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _antiTraceDCodeArray(a_antitracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        ' Formatting to four decimals and then deleting the point gives an integer count of 0.0001
        ' mm, which is what the FSLAX44Y44 header expects: 12.5 mm becomes 12.5000 and then
        ' 125000; 0.03 mm becomes 0.0300 and then 00300.
        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")


        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        ' The final line has no CRLF because the caller writes the whole string with WriteLine,
        ' which adds one.
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Same three-line stroke as the anti-trace builder, but always dark regardless of the plane
    ''' flags, so the layer's polarity rules never apply to ground contact traces.
    ''' </summary>
    Private Function Build_GroundContactTraces_DCode_String(ByRef a_GCtracesDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()


        Dim sngStartPosX As Single = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")

        'always output these as positive
        sb.Append("%LPD*%" & vbCrLf)

        sb.Append("G54" & _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Clear only on a negative plane layer; dark on positive plane layers and on every non-plane
    ''' layer.
    ''' </summary>
    Private Function Build_Traces_DCode_String(ByRef a_tracesDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String
        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()


        Dim sngStartPosX As Single = _traceDCodeArray(a_tracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _traceDCodeArray(a_tracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _traceDCodeArray(a_tracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _traceDCodeArray(a_tracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")

        ' This pair of branches is the mirror of the anti-trace and anti-pad builders, so changing
        ' one rule without the other would give traces and clearances the same polarity.
        If isPlaneLayer = True Then
            If PlaneIsNeg = True Then
                sb.Append("%LPC*%" & vbCrLf)
            Else
                sb.Append("%LPD*%" & vbCrLf)
            End If
        Else
            sb.Append("%LPD*%" & vbCrLf)
        End If

        sb.Append("G54" & _traceDCodeArray(a_tracesDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark. The outline writer calls this for every segment, and the same strokes are not
    ''' written to any copper file.
    ''' </summary>
    Private Function Build_CouponOutline_DCode_String(ByRef a_outlineDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngStartPosX As Single = _couponOutlineDCodeArray(a_outlineDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _couponOutlineDCodeArray(a_outlineDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _couponOutlineDCodeArray(a_outlineDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _couponOutlineDCodeArray(a_outlineDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)

        sb.Append("G54" & _couponOutlineDCodeArray(a_outlineDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Polarity is taken from layer number 1, not from the ident file's own layer: dark when layer
    ''' 1 is signal or mixed-as-signal, clear when it is plane or mixed-as-plane. If layer 1 matches
    ''' neither test, no %LP line is emitted and the polarity last set in the file stays in effect,
    ''' as Gerber polarity persists until changed.
    ''' </summary>
    Private Function Build_Crosshair_DCode_String(ByRef a_CrosshairDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        If _CEngineRef.IsSignalLayer(1) = True Or _CEngineRef.IsMixedLayerProcessedAsSignal(1) = True Then
            sb.Append("%LPD*%" & vbCrLf)
        ElseIf _CEngineRef.IsPlaneLayer(1) = True Or _CEngineRef.IsMixedLayerProcessedAsPlane(1) = True Then
            sb.Append("%LPC*%" & vbCrLf)
        End If

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngStartPosX As Single = _crosshairDCodeArray(a_CrosshairDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _crosshairDCodeArray(a_CrosshairDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _crosshairDCodeArray(a_CrosshairDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _crosshairDCodeArray(a_CrosshairDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")

        sb.Append("G54" & _crosshairDCodeArray(a_CrosshairDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Strokes one plane from StartPoint to EndPoint with its plane-sized aperture; dark for a
    ''' positive plane and clear for a negative one. It receives no plane-layer flag, since only
    ''' plane entries reach it.
    ''' </summary>
    Private Function Build_Planes_Trace_DCode_String(ByRef a_planesTraceDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal PlaneIsNeg As Boolean) As String

        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()


        Dim sngStartPosX As Single = _planes_Trace_DCodeArray(a_planesTraceDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _planes_Trace_DCodeArray(a_planesTraceDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _planes_Trace_DCodeArray(a_planesTraceDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _planes_Trace_DCodeArray(a_planesTraceDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")

        If PlaneIsNeg = False Then
            sb.Append("%LPD*%" & vbCrLf)
        ElseIf PlaneIsNeg = True Then
            sb.Append("%LPC*%" & vbCrLf)
        End If

        sb.Append("G54" & _planes_Trace_DCodeArray(a_planesTraceDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Flashes (D03) one plane's rectangle at its centre point, using the same positive-dark,
    ''' negative-clear rule as the stroked form.
    ''' </summary>
    Private Function Build_Planes_Pads_DCode_String(ByRef a_PlanePadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal PlaneIsNeg As Boolean) As String
        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        If PlaneIsNeg = False Then
            sb.Append("%LPD*%" & vbCrLf)
        ElseIf PlaneIsNeg = True Then
            sb.Append("%LPC*%" & vbCrLf)
        End If

        sb.Append("G54" & _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Polarity comes from each text line's Polarity field, set by Process_Strings from the
    ''' string's TextDrawMode, not from the layer flags, so negative text is drawn clear even on a
    ''' signal layer and positive text dark even on a negative plane.
    ''' </summary>
    Private Function Build_Text_DCode_String(ByRef a_TextDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        'Set layer polarity
        If _textDCodeArray(a_TextDCodeIndex).Polarity = ePolarity.POSITIVE Then
            sb.Append("%LPD*%" & vbCrLf)
        Else
            sb.Append("%LPC*%" & vbCrLf)
        End If

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngStartPosX As Single = _textDCodeArray(a_TextDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _textDCodeArray(a_TextDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndPosX As Single = _textDCodeArray(a_TextDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _textDCodeArray(a_TextDCodeIndex).EndPosition.Y * sngMultiplicationFactor


        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")
        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")


        sb.Append("G54" & _textDCodeArray(a_TextDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' One flash per anti-pad, with the same polarity rule as anti-traces: dark only on a negative
    ''' plane layer, clear everywhere else.
    ''' </summary>
    Private Function Build_AntiPads_DCode_String(ByRef a_antipadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _AntiPadsDCodeArray(a_antipadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _AntiPadsDCodeArray(a_antipadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        If isPlaneLayer = True Then
            If PlaneIsNeg = True Then
                sb.Append("%LPD*%" & vbCrLf)
            Else
                sb.Append("%LPC*%" & vbCrLf)
            End If
        Else
            sb.Append("%LPC*%" & vbCrLf)
        End If


        sb.Append("G54" & _AntiPadsDCodeArray(a_antipadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark, because on a mask file each flash marks an opening. The aperture it selects
    ''' already includes Soldermask_Pad_Oversize, so no enlargement happens here.
    ''' </summary>
    Private Function Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(ByRef a_soldermaskDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always-dark stroke for a mask trace; its aperture width already includes the oversize added
    ''' in Process_Soldermask_PadsDrawnAsTraces.
    ''' </summary>
    Private Function Build_Soldermask_Coverlay_Traces_DCode_String(ByRef a_soldermaskDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()
        Dim sngStartPosX As Single = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartPosY As Single = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).StartPosition.Y * sngMultiplicationFactor

        Dim sngEndPosX As Single = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndPosY As Single = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX As String = Replace(sngStartPosX.ToString("N", nfi), ".", "")
        Dim strStartY As String = Replace(sngStartPosY.ToString("N", nfi), ".", "")

        Dim strEndX As String = Replace(sngEndPosX.ToString("N", nfi), ".", "")
        Dim strEndY As String = Replace(sngEndPosY.ToString("N", nfi), ".", "")


        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strStartX & "Y" & strStartY & "D02*" & vbCrLf)
        sb.Append("X" & strEndX & "Y" & strEndY & "D01*")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark, like the ground contact traces, whatever the plane flags of the layer say.
    ''' </summary>
    Private Function Build_GroundContactPads_DCode_String(ByRef a_GroundContactDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)
        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _groundContactPadsDCodeArray(a_GroundContactDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _groundContactPadsDCodeArray(a_GroundContactDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _groundContactPadsDCodeArray(a_GroundContactDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Signal pads follow the trace rule: clear only on a negative plane layer, dark otherwise.
    ''' </summary>
    Private Function Build_SignalPads_DCode_String(ByRef a_signalpadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String
        Dim sb As New StringBuilder(String.Empty)
        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _signalPadsDCodeArray(a_signalpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _signalPadsDCodeArray(a_signalpadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")


        If isPlaneLayer = True Then
            If PlaneIsNeg = True Then
                sb.Append("%LPC*%" & vbCrLf)
            Else
                sb.Append("%LPD*%" & vbCrLf)
            End If
        Else
            sb.Append("%LPD*%" & vbCrLf)
        End If


        sb.Append("G54" & _signalPadsDCodeArray(a_signalpadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Ground pads follow the same rule as signal pads and traces.
    ''' </summary>
    Private Function Build_GroundPads_DCode_String(ByRef a_groundpadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single, ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String
        Dim sb As New StringBuilder(String.Empty)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _GroundPadsDCodeArray(a_groundpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _GroundPadsDCodeArray(a_groundpadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        If isPlaneLayer = True Then
            If PlaneIsNeg = True Then
                sb.Append("%LPC*%" & vbCrLf)
            Else
                sb.Append("%LPD*%" & vbCrLf)
            End If
        Else
            sb.Append("%LPD*%" & vbCrLf)
        End If


        sb.Append("G54" & _GroundPadsDCodeArray(a_groundpadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark; coplanar ground pads do not take the layer's plane polarity into account.
    ''' </summary>
    Private Function Build_CoplanarGroundPads_DCode_String(ByRef a_CoplanarGroundpadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX As Single = _CoplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _CoplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _CoplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark flash, written last in each copper file, after all other pads.
    ''' </summary>
    Private Function Build_ThievingPads_DCode_String(ByRef a_thievingpadsDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX As Single = _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).Position.Y * sngMultiplicationFactor


        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Always dark flash for one hole in the drill image, at the hole centre converted to
    ''' millimetres.
    ''' </summary>
    Private Function Build_Holes_DCode_String(ByRef a_holesDCodeIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)


        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()

        Dim sngPosX As Single = _holesDCodeArray(a_holesDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY As Single = _holesDCodeArray(a_holesDCodeIndex).Position.Y * sngMultiplicationFactor

        Dim strPosX As String = Replace(sngPosX.ToString("N", nfi), ".", "")
        Dim strPosY As String = Replace(sngPosY.ToString("N", nfi), ".", "")

        sb.Append("%LPD*%" & vbCrLf)
        sb.Append("G54" & _holesDCodeArray(a_holesDCodeIndex).DCode & "*" & vbCrLf)
        sb.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns one %AD...*% aperture definition. ROUND becomes C with a single diameter; RECTANGLE
    ''' and SQUARE both become R with width X height, so a 0.5 by 0.3 mm rectangle on D14 gives
    ''' %ADD14R,0.5000X0.3000*%. Sizes keep their decimal point, unlike coordinates. A shape outside
    ''' the three leaves strShape empty and no size is written.
    ''' </summary>
    Private Function Build_Aperture_DCode_String(ByRef a_apertureIndex As Integer, ByVal sngMultiplicationFactor As Single) As String
        Dim sb As New StringBuilder(String.Empty)
        Dim strShape As String = String.Empty

        If _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.ROUND Then
            strShape = "C"
        ElseIf _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.RECTANGLE Then
            strShape = "R"
        ElseIf _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.SQUARE Then
            strShape = "R"
        End If


        sb.Append("%")
        sb.Append("AD" & _apertures_DCode_Array(a_apertureIndex).DCode & strShape)
        ' Both dimensions are scaled to millimetres; for a round aperture only the width is
        ' written, so its height plays no part in the output.
        Dim sizeAperture As New SizeF(_apertures_DCode_Array(a_apertureIndex).ApertureSize.Width * sngMultiplicationFactor, _apertures_DCode_Array(a_apertureIndex).ApertureSize.Height * sngMultiplicationFactor)

        'ProTel is reading metric
        Dim nfi As NumberFormatInfo = GetNumberFormat()
        If strShape = "R" Then
            sb.Append("," & sizeAperture.Width.ToString("N", nfi) & "X" & sizeAperture.Height.ToString("N", nfi))
        ElseIf strShape = "C" Then
            sb.Append("," & sizeAperture.Width.ToString("N", nfi))
        End If
        sb.Append("*")
        sb.Append("%")
        Return sb.ToString
    End Function

#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Clones the installed UI culture's number format to get a writable copy, so the shared
    ''' culture is never changed, then forces a point as decimal separator, four decimals and no
    ''' group separator. Without the overrides a comma-decimal culture would print 12,5000 and leave
    ''' a comma after the point removal, and grouping would turn 1234.5 into 1,234.5000.
    ''' </summary>
    Private Shared Function GetNumberFormat() As NumberFormatInfo
        Dim nfi As NumberFormatInfo = CType(CultureInfo.InstalledUICulture.NumberFormat.Clone, NumberFormatInfo)
        nfi.NumberDecimalSeparator = "."
        nfi.NumberDecimalDigits = 4
        nfi.NumberGroupSeparator = ""
        Return nfi
    End Function

#Region "D-Code Processing"
    ''' <summary>
    ''' For each anti-pad, looks up its size and shape in the aperture table. A miss writes a new
    ''' aperture into the table's empty slot under the current counter, grows the table and gives
    ''' the pad that same D-code before the counter moves on; a hit reuses the found entry's D-code
    ''' string. Example: counter 15 and round pads of 0.6, 0.6 and 0.8 not yet in the table give
    ''' D15, D15, D16 and return 17.
    ''' </summary>
    Private Function Process_AntiPads(ByVal a_intDCode As Integer) As Integer
        Dim alCouponPads As List(Of CCouponPad_Antipad) = _CEngineRef.AntiPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ' Growing only after filling keeps an empty slot at UBound ready for the next new
                ' aperture.
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _AntiPadsDCodeArray(UBound(_AntiPadsDCodeArray)).DCode = "D" & a_intDCode
                ' The counter moves only after its number has been written to both the table and
                ' this entry, which keeps the two D-code strings equal.
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                ' index is the position of the existing aperture with the same size and shape, so
                ' the pad borrows that aperture's D-code.
                _AntiPadsDCodeArray(UBound(_AntiPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            ' Position and layer are stored whether or not a new aperture was made; the copper
            ' writer later picks the entry by this Layer.
            _AntiPadsDCodeArray(UBound(_AntiPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
            _AntiPadsDCodeArray(UBound(_AntiPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

            ReDim Preserve _AntiPadsDCodeArray(UBound(_AntiPadsDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Same lookup-or-add pattern as Process_AntiPads, applied to coplanar ground pad sizes,
    ''' shapes, centre points and layers.
    ''' </summary>
    Private Function Process_CoplanarGroundPads(ByVal a_intDCode As Integer) As Integer
        Dim alCouponPads As List(Of CCouponPad_CoplanarGround) = _CEngineRef.CoplanarGroundPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _CoplanargroundPadsDCodeArray(UBound(_CoplanargroundPadsDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _CoplanargroundPadsDCodeArray(UBound(_CoplanargroundPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _CoplanargroundPadsDCodeArray(UBound(_CoplanargroundPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
            _CoplanargroundPadsDCodeArray(UBound(_CoplanargroundPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

            ReDim Preserve _CoplanargroundPadsDCodeArray(UBound(_CoplanargroundPadsDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Builds the mask openings from signal, ground, coplanar ground and ground contact pads, then
    ''' from index holes, each enlarged by Soldermask_Pad_Oversize. The enlarged size is what gets
    ''' looked up, so a 0.5 mm pad with 0.1 oversize shares an aperture with a plain 0.6 mm pad of
    ''' the same shape. All five groups append to one array and share the counter.
    ''' </summary>
    Private Function Process_Soldermask_Pads_And_Holes(ByVal a_intDCode As Integer) As Integer
        Dim alCouponPads As List(Of CCouponPad_Signal) = _CEngineRef.SignalPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            ' Oversize is added once to width and once to height, not per side: a 0.5 by 0.5 pad
            ' with 0.1 oversize needs a 0.6 by 0.6 aperture.
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponPads(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, alCouponPads(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = alCouponPads(j).PadCenterPoint
            ' Inner-layer pads are stored too; the file writer drops entries whose Layer is
            ' neither the first nor the last layer number.
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = alCouponPads(j).PadLayer

            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)
        Next

        '   Process Ground PADs
        Dim alCouponPads1 As List(Of CCouponPad_Ground) = _CEngineRef.GroundPadList
        blnAddNewDCode = False
        For j As Integer = 0 To alCouponPads1.Count - 1
            ' Ground pads go through the same enlarged lookup and append to the same opening array
            ' as the signal pads before them.
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponPads1(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, alCouponPads1(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), alCouponPads1(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads1(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads1(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads1(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = alCouponPads1(j).PadCenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = alCouponPads1(j).PadLayer

            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)
        Next

        '   Process CoplanarGround PADs
        Dim alCouponPadCopGN As List(Of CCouponPad_CoplanarGround) = _CEngineRef.CoplanarGroundPadList
        blnAddNewDCode = False
        For j As Integer = 0 To alCouponPadCopGN.Count - 1
            ' Coplanar ground pads follow the same enlarged lookup, continuing the same array and
            ' counter.
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponPadCopGN(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, alCouponPadCopGN(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), alCouponPadCopGN(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPadCopGN(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPadCopGN(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPadCopGN(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = alCouponPadCopGN(j).PadCenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = alCouponPadCopGN(j).PadLayer

            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)
        Next

        '   Process GroundContact PADs
        Dim alCouponGCPadList As List(Of CCouponGroundContactPad) = _CEngineRef.GroundContactPadList
        blnAddNewDCode = False
        For j As Integer = 0 To alCouponGCPadList.Count - 1
            ' Ground contact pads are enlarged the same way; the counter keeps running from the
            ' previous group.
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponGCPadList(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, alCouponGCPadList(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), alCouponGCPadList(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponGCPadList(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponGCPadList(j).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponGCPadList(j).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            ' Ground contact pads expose CenterPoint and Layer instead of PadCenterPoint and
            ' PadLayer.
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = alCouponGCPadList(j).CenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = alCouponGCPadList(j).Layer

            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)
        Next

        '   Process Holes
        Dim alCouponHoles As New List(Of CCouponHole)
        alCouponHoles = _CEngineRef.HoleList
        blnAddNewDCode = False
        For j As Integer = 0 To alCouponHoles.Count - 1
            ' Only index holes get an opening; holes of any other type are skipped and add nothing
            ' to the table, the array or the counter.
            If alCouponHoles(j).HoleType = eHOLE_TYPE.ATLAS_INDEX_HOLE Then
                Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponHoles(j).HoleSize.Width + _CEngineRef.Soldermask_Pad_Oversize, alCouponHoles(j).HoleSize.Height + _CEngineRef.Soldermask_Pad_Oversize), alCouponHoles(j).HoleShape)
                If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponHoles(j).HoleSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponHoles(j).HoleSize.Height + _CEngineRef.Soldermask_Pad_Oversize
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponHoles(j).HoleShape

                    ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                    'If an aperture is added then increment dcode index for next aperture
                    blnAddNewDCode = True
                ElseIf index > -1 Then
                    blnAddNewDCode = False
                End If

                If blnAddNewDCode = True Then
                    _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & a_intDCode
                    a_intDCode += 1

                ElseIf blnAddNewDCode = False Then
                    _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
                End If


                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = alCouponHoles(j).HoleCenterPoint
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = alCouponHoles(j).StartLayer
                ' IsHole makes the writer put this opening in both the top and bottom files, so
                ' the StartLayer stored above never decides its side.
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).IsHole = True


                ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)
            End If
        Next
        Return a_intDCode
    End Function

    Private Function Process_Soldermask_PadsDrawnAsTraces(ByVal a_intDCode As Integer) As Integer
        ' Mask traces come from SPP_GroundContactTraceList, the same list
        ' Process_GroundContactTraces strokes in copper; here the width is enlarged by
        ' Soldermask_Pad_Oversize.
        Dim alTrace As List(Of CCouponGroundContactTrace) = _CEngineRef.SPP_GroundContactTraceList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alTrace.Count - 1
            ' Width and height are both set to trace width plus oversize, with the trace's pen
            ' shape, so a 0.2 wide trace with 0.1 oversize needs a 0.3 by 0.3 aperture.
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alTrace(j).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize, alTrace(j).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize), alTrace(j).TracePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alTrace(j).TracePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alTrace(j).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alTrace(j).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1

            ElseIf blnAddNewDCode = False Then
                _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).StartPosition = alTrace(j).StartPoint
            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).EndPosition = alTrace(j).EndPoint
            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).Layer = alTrace(j).Layer

            ReDim Preserve _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' When suppression is on, pads reported by IsRedundantSignalPad get no entry in the pad list,
    ''' but their aperture has already been added to the shared table, so its D-code is used up.
    ''' </summary>
    Private Function Process_SignalPads(ByVal a_intDCode As Integer) As Integer
        ' With suppression off, every signal pad gets an entry exactly as in Process_AntiPads;
        ' with it on, pads reported redundant are skipped after their aperture lookup.
        Dim alCouponPads As List(Of CCouponPad_Signal) = _CEngineRef.SignalPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            ' Suppression only drops entries, never apertures: the lookup above has already run,
            ' so a size used only by redundant pads is still defined in every file.
            If _blnSuppressRedundantInnerLayerPads = True Then
                If IsRedundantSignalPad(j) = False Then
                    If blnAddNewDCode = True Then
                        _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = "D" & a_intDCode
                        a_intDCode += 1

                    ElseIf blnAddNewDCode = False Then
                        _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
                    End If


                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

                    ReDim Preserve _signalPadsDCodeArray(UBound(_signalPadsDCodeArray) + 1)
                ElseIf blnAddNewDCode = True Then
                    ' Without this increment, the next new aperture would be written into the
                    ' table under the same D number as the one just added, giving two definitions
                    ' for one code.
                    a_intDCode += 1
                End If
            Else
                If blnAddNewDCode = True Then
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = "D" & a_intDCode
                    a_intDCode += 1

                ElseIf blnAddNewDCode = False Then
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
                End If


                _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
                _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

                ReDim Preserve _signalPadsDCodeArray(UBound(_signalPadsDCodeArray) + 1)
            End If
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' A pad is redundant when it is an inner pad and its layer is a plane or a mixed layer
    ''' processed as a plane. With layers 1 to 6, a pad with StructureID 0 on plane layer 3 is
    ''' redundant; the same pad on layer 1, or on signal layer 3, is not.
    ''' </summary>
    Private Function IsRedundantSignalPad(ByVal intIndex As Integer) As Boolean 'used to eliminate extra pads and clutter gerber
        Dim blnReturn As Boolean = False

        ' Top and bottom are the first and last LayersList entries, so the strictly-between test
        ' treats list order as layer order.
        Dim intTopCopperLayer As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim intBottomCopperLayer As Integer = _CEngineRef.StackupRef.LayersList(_CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        ' StructureID 0, or any value of -1000 or below, qualifies; -999 or 5 does not. VB's Or
        ' and And evaluate every term here.
        Dim blnIsPadAnInnerLayerPad As Boolean = _CEngineRef.SignalPadList(intIndex).StructureID = 0 Or _CEngineRef.SignalPadList(intIndex).StructureID <= -1000
        blnIsPadAnInnerLayerPad = blnIsPadAnInnerLayerPad And _CEngineRef.SignalPadList(intIndex).PadLayer > intTopCopperLayer
        blnIsPadAnInnerLayerPad = blnIsPadAnInnerLayerPad And _CEngineRef.SignalPadList(intIndex).PadLayer < intBottomCopperLayer

        Dim blnIsLayerAPlane As Boolean = _CEngineRef.IsPlaneLayer(_CEngineRef.SignalPadList(intIndex).PadLayer)

        Dim blnIsMixedlayer_ProcessedAsPlane As Boolean = _CEngineRef.IsMixedLayerProcessedAsPlane(_CEngineRef.SignalPadList(intIndex).PadLayer)

        ' Both conditions are needed: an outer-layer pad on a plane layer, or an inner pad on a
        ' signal layer, is kept.
        If blnIsPadAnInnerLayerPad = True And (blnIsLayerAPlane = True Or blnIsMixedlayer_ProcessedAsPlane = True) Then
            blnReturn = True
        End If

        Return blnReturn
    End Function

    ''' <summary>
    ''' Same lookup-or-add pattern as Process_AntiPads, for ground pads at their PadCenterPoint and
    ''' PadLayer.
    ''' </summary>
    Private Function Process_GroundPads(ByVal a_intDCode As Integer) As Integer
        Dim alCouponPads As List(Of CCouponPad_Ground) = _CEngineRef.GroundPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _GroundPadsDCodeArray(UBound(_GroundPadsDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            ElseIf blnAddNewDCode = False Then
                _GroundPadsDCodeArray(UBound(_GroundPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If


            _GroundPadsDCodeArray(UBound(_GroundPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
            _GroundPadsDCodeArray(UBound(_GroundPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

            ReDim Preserve _GroundPadsDCodeArray(UBound(_GroundPadsDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Same pattern for ground contact pads, which expose CenterPoint and Layer rather than the
    ''' Pad-prefixed names.
    ''' </summary>
    Private Function Process_GroundContactPads(ByVal a_intDCode As Integer) As Integer
        Dim alCouponPads As List(Of CCouponGroundContactPad) = _CEngineRef.GroundContactPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _groundContactPadsDCodeArray(UBound(_groundContactPadsDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            ElseIf blnAddNewDCode = False Then
                _groundContactPadsDCodeArray(UBound(_groundContactPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If


            _groundContactPadsDCodeArray(UBound(_groundContactPadsDCodeArray)).Position = alCouponPads(j).CenterPoint
            _groundContactPadsDCodeArray(UBound(_groundContactPadsDCodeArray)).Layer = alCouponPads(j).Layer

            ReDim Preserve _groundContactPadsDCodeArray(UBound(_groundContactPadsDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Every hole, of any type, gets a drill-image entry with its unenlarged size and shape; its
    ''' start and end layers are stored alongside the position.
    ''' </summary>
    Private Function Process_Holes(ByVal a_intDCode As Integer) As Integer

        Dim alCouponHoles As List(Of CCouponHole) = _CEngineRef.HoleList
        Dim blnAddNewDCode As Boolean = False

        For j As Integer = 0 To alCouponHoles.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponHoles(j).HoleSize, alCouponHoles(j).HoleShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponHoles(j).HoleShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponHoles(j).HoleSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponHoles(j).HoleSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _holesDCodeArray(UBound(_holesDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            ElseIf blnAddNewDCode = False Then
                _holesDCodeArray(UBound(_holesDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _holesDCodeArray(UBound(_holesDCodeArray)).Position = alCouponHoles(j).HoleCenterPoint
            _holesDCodeArray(UBound(_holesDCodeArray)).Layer_Start = alCouponHoles(j).StartLayer
            _holesDCodeArray(UBound(_holesDCodeArray)).Layer_End = alCouponHoles(j).EndLayer

            ReDim Preserve _holesDCodeArray(UBound(_holesDCodeArray) + 1)
        Next
        Return a_intDCode
    End Function

    ''' <summary>
    ''' Same lookup-or-add pattern for thieving pads, whose entries are written last in each copper
    ''' file.
    ''' </summary>
    Private Function Process_ThievingPads(ByVal a_intDCode As Integer) As Integer

        Dim alCouponPads As List(Of CCouponPad_Thieving) = _CEngineRef.ThievingPadList
        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPads.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(alCouponPads(j).PadSize, alCouponPads(j).PadShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponPads(j).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPads(j).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPads(j).PadSize.Height

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            ElseIf index > -1 Then
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            ElseIf blnAddNewDCode = False Then
                _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If


            _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).Position = alCouponPads(j).PadCenterPoint
            _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).Layer = alCouponPads(j).PadLayer

            ReDim Preserve _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Outline segments are strokes, so the aperture is OutlineWidth in both directions with
    ''' OutlinePenShape. This runs first in the D-code pass, so the first outline width takes D10.
    ''' </summary>
    Private Function Process_CouponOutline(ByVal a_intDCode As Integer) As Integer
        Dim alOutline As List(Of CCouponOutline) = _CEngineRef.CouponOutlineList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alOutline.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alOutline(j).OutlineWidth, alOutline(j).OutlineWidth), alOutline(j).OutlinePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alOutline(j).OutlinePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alOutline(j).OutlineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alOutline(j).OutlineWidth

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).StartPosition = alOutline(j).StartPoint
            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).EndPosition = alOutline(j).EndPoint
            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).Layer = 0 'layer is always the same and outline is on all layers


            ReDim Preserve _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Anti-traces are strokes with AntiTraceWidth in both directions and the anti-trace pen shape,
    ''' each stored with its start, end and layer.
    ''' </summary>
    Private Function Process_AntiTraces(ByVal a_intDCode As Integer) As Integer
        Dim alAntiTraces As List(Of CCouponAnti_Trace) = _CEngineRef.AntiTraceList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alAntiTraces.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alAntiTraces(j).AntiTraceWidth, alAntiTraces(j).AntiTraceWidth), alAntiTraces(j).AntiTracePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alAntiTraces(j).AntiTracePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alAntiTraces(j).AntiTraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alAntiTraces(j).AntiTraceWidth

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).StartPosition = alAntiTraces(j).StartPoint
            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).EndPosition = alAntiTraces(j).EndPoint
            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).Layer = alAntiTraces(j).Layer

            ReDim Preserve _antiTraceDCodeArray(UBound(_antiTraceDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function


    ''' <summary>
    ''' Reads the same SPP_GroundContactTraceList as Process_Soldermask_PadsDrawnAsTraces: here with
    ''' the plain width for copper, there with the oversize added for the mask.
    ''' </summary>
    Private Function Process_GroundContactTraces(ByVal a_intDCode As Integer) As Integer
        Dim alCouponTraces As List(Of CCouponGroundContactTrace) = _CEngineRef.SPP_GroundContactTraceList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponTraces.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponTraces(j).TraceWidth, alCouponTraces(j).TraceWidth), alCouponTraces(j).TracePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponTraces(j).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponTraces(j).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponTraces(j).TracePenShape


                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).StartPosition = alCouponTraces(j).StartPoint
            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).EndPosition = alCouponTraces(j).EndPoint
            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).Layer = alCouponTraces(j).Layer

            ReDim Preserve _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function


    ''' <summary>
    ''' Traces are strokes with TraceWidth in both directions and the trace pen shape; traces of
    ''' equal width and shape share one D-code.
    ''' </summary>
    Private Function Process_Traces(ByVal a_intDCode As Integer) As Integer
        Dim alCouponTraces As List(Of CCouponTrace) = _CEngineRef.TraceList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponTraces.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponTraces(j).TraceWidth, alCouponTraces(j).TraceWidth), alCouponTraces(j).TracePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCouponTraces(j).TracePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponTraces(j).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponTraces(j).TraceWidth


                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _traceDCodeArray(UBound(_traceDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _traceDCodeArray(UBound(_traceDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _traceDCodeArray(UBound(_traceDCodeArray)).StartPosition = alCouponTraces(j).StartPoint
            _traceDCodeArray(UBound(_traceDCodeArray)).EndPosition = alCouponTraces(j).EndPoint
            _traceDCodeArray(UBound(_traceDCodeArray)).Layer = alCouponTraces(j).Layer

            ReDim Preserve _traceDCodeArray(UBound(_traceDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Crosshair lines keep their own Layer; only those on the first or last layer number reach an
    ''' ident file, since no copper file writes them.
    ''' </summary>
    Private Function Process_CrosshairLines(ByVal a_intDCode As Integer) As Integer
        Dim alCoordinateBox As List(Of CCoupon_CrossHairLine) = _CEngineRef.CrossHairLineList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCoordinateBox.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCoordinateBox(j).LineWidth, alCoordinateBox(j).LineWidth), alCoordinateBox(j).TracePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCoordinateBox(j).LineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCoordinateBox(j).LineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = alCoordinateBox(j).TracePenShape


                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _crosshairDCodeArray(UBound(_crosshairDCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _crosshairDCodeArray(UBound(_crosshairDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).StartPosition = alCoordinateBox(j).StartPoint
            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).EndPosition = alCoordinateBox(j).EndPoint
            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).Layer = alCoordinateBox(j).Layer


            ReDim Preserve _crosshairDCodeArray(UBound(_crosshairDCodeArray) + 1)
        Next

        Return a_intDCode
    End Function


    ''' <summary>
    ''' Each plane becomes one stroke from StartPoint to EndPoint with an aperture PlaneLength wide
    ''' and PlaneWidth high, stored as SQUARE, which the aperture builder writes as an R definition
    ''' with both dimensions.
    ''' </summary>
    Private Function Process_Planes_As_Traces(ByVal a_intDCode As Integer) As Integer

        Dim alCouponPlanes As List(Of CCouponPlane) = _CEngineRef.PlaneList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPlanes.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponPlanes(j).PlaneLength, alCouponPlanes(j).PlaneWidth), alCouponPlanes(j).PlanePenShape)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = eGERBER_APERTURE_SHAPE.SQUARE
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPlanes(j).PlaneLength
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPlanes(j).PlaneWidth

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).StartPosition = alCouponPlanes(j).StartPoint
            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).EndPosition = alCouponPlanes(j).EndPoint
            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).Layer = alCouponPlanes(j).Layer


            ReDim Preserve _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray) + 1)
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Each plane becomes one flash of a RECTANGLE aperture PlaneLength wide and PlaneWidth high,
    ''' placed at its CenterPoint; two planes with equal dimensions share one D-code.
    ''' </summary>
    Private Function Process_Planes_As_FlashPads(ByVal a_intDCode As Integer) As Integer

        Dim alCouponPlanes As List(Of CCouponPlane) = _CEngineRef.PlaneList

        Dim blnAddNewDCode As Boolean = False
        For j As Integer = 0 To alCouponPlanes.Count - 1
            Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(alCouponPlanes(j).PlaneLength, alCouponPlanes(j).PlaneWidth), eGERBER_APERTURE_SHAPE.RECTANGLE)
            If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = alCouponPlanes(j).PlaneLength
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = alCouponPlanes(j).PlaneWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = eGERBER_APERTURE_SHAPE.RECTANGLE

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                'If an aperture is added then increment dcode index for next aperture
                blnAddNewDCode = True
            Else
                blnAddNewDCode = False
            End If

            If blnAddNewDCode = True Then
                _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).DCode = "D" & a_intDCode
                a_intDCode += 1
            Else
                _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).DCode = _apertures_DCode_Array(index).DCode
            End If

            _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).Position = alCouponPlanes(j).CenterPoint
            _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).Layer = alCouponPlanes(j).Layer


            ReDim Preserve _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray) + 1)
        Next

        Return a_intDCode
    End Function


    ''' <summary>
    ''' Each font line of each string becomes its own text entry. The aperture is the string's
    ''' stroke width in both directions with its pen shape, so every line of a string shares one
    ''' D-code and only the first line can add an aperture. Layer and polarity come from the string;
    ''' any TextDrawMode other than POSITIVE gives NEGATIVE.
    ''' </summary>
    Private Function Process_Strings(ByVal a_intDCode As Integer) As Integer
        Dim blnAddNewDCode As Boolean = False

        For Each objString As CCouponGerberString In _CEngineRef.GerberStringList
            For Each objLine As CGerberCharFontLine In objString.StringCharLines_ArrayList
                Dim index As Integer = CheckAperture_DCode_AlreadyAdded(New SizeF(objString.LineStrokeWidth, objString.LineStrokeWidth), objString.LinePenShape)
                If index = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & a_intDCode
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = objString.LinePenShape
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = objString.LineStrokeWidth
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = objString.LineStrokeWidth

                    ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                    'If an aperture is added then increment dcode index for next aperture
                    blnAddNewDCode = True
                Else
                    blnAddNewDCode = False
                End If

                If blnAddNewDCode = True Then
                    _textDCodeArray(UBound(_textDCodeArray)).DCode = "D" & a_intDCode
                    a_intDCode += 1
                Else
                    _textDCodeArray(UBound(_textDCodeArray)).DCode = _apertures_DCode_Array(index).DCode
                End If

                _textDCodeArray(UBound(_textDCodeArray)).StartPosition = objLine.StartPoint
                _textDCodeArray(UBound(_textDCodeArray)).EndPosition = objLine.EndPoint
                _textDCodeArray(UBound(_textDCodeArray)).Layer = objString.Layer
                If objString.TextDrawMode = eTEXT_DRAW_MODE.POSITIVE Then
                    _textDCodeArray(UBound(_textDCodeArray)).Polarity = ePolarity.POSITIVE
                Else
                    _textDCodeArray(UBound(_textDCodeArray)).Polarity = ePolarity.NEGATIVE
                End If

                ReDim Preserve _textDCodeArray(UBound(_textDCodeArray) + 1)
            Next
        Next

        Return a_intDCode
    End Function

    ''' <summary>
    ''' Linear search for the first table entry whose width, height and shape all equal the request
    ''' exactly, returning its index or NO_APERTURE_FOUND. Equality is exact Single comparison, so a
    ''' computed 0.5 + 0.1 matches a stored 0.6 only if both round to the same Single.
    ''' </summary>
    Private Function CheckAperture_DCode_AlreadyAdded(ByVal a_apertureSize As SizeF, ByVal a_shape As eGERBER_APERTURE_SHAPE) As Integer
        Dim lngAperturePlacement As Integer = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND)
        For j As Integer = 0 To UBound(_apertures_DCode_Array)
            If _apertures_DCode_Array(j).ApertureSize.Width = a_apertureSize.Width Then
                If _apertures_DCode_Array(j).ApertureSize.Height = a_apertureSize.Height Then
                    If _apertures_DCode_Array(j).Shape = a_shape Then
                        ' First match wins; because an aperture is added only after a miss, each
                        ' size and shape pair is stored once.
                        lngAperturePlacement = j
                        Exit For
                    End If
                End If
            End If
        Next
        Return lngAperturePlacement
    End Function

#End Region

#Region "POSITIVE vs NEGATIVE"
    ''' <summary>
    ''' Searches Plane Polarity List, given layer number, and returns Polarity
    ''' </summary>
    ''' <param name="intLayerNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsPlaneNegative(ByVal intLayerNumber As Integer) As Boolean
        ' Returns True only when an entry for the layer says NEGATIVE; a layer with no entry, or
        ' only POSITIVE entries, counts as positive. The loop stops at UBound - 1, the same bound
        ' used for this class's own arrays with their empty last slot.
        Dim blnReturn As Boolean = False
        For z As Integer = 0 To UBound(_CEngineRef.PlaneLayerPolarityList) - 1
            'Find Polarity for current layer. Polarity is either Positive or Negative
            If _CEngineRef.PlaneLayerPolarityList(z).LayerNumber = intLayerNumber Then
                If _CEngineRef.PlaneLayerPolarityList(z).Polarity = ePolarity.NEGATIVE Then
                    blnReturn = True
                    ' A non-negative match does not end the search, so a later NEGATIVE entry for
                    ' the same layer still makes the result True.
                    Exit For
                End If
            End If
        Next

        Return blnReturn
    End Function
#End Region

#End Region

#Region "Member Variables"
    ''' <summary>
    ''' Shared aperture table. Each entry holds a D-code string such as D12, a size in engine units
    ''' and a shape, and every file writes the table in full.
    ''' </summary>
    Private _apertures_DCode_Array() As Aperture_DCode
    ''' <summary>
    ''' Pad-type arrays: each entry becomes one D03 flash at Position with the D-code of its
    ''' aperture, written to the copper or mask file matching Layer.
    ''' </summary>
    Private _signalPadsDCodeArray() As PadPositions_DCode
    Private _CoplanargroundPadsDCodeArray() As PadPositions_DCode
    Private _GroundPadsDCodeArray() As PadPositions_DCode
    Private _AntiPadsDCodeArray() As PadPositions_DCode
    Private _thievingPadsDCodeArray() As PadPositions_DCode
    Private _soldermask_CoverlayPads_And_Holes_DCodeArray() As PadPositions_DCode
    Private _groundContactPadsDCodeArray() As PadPositions_DCode
    Private _planes_Pads_DCodeArray() As PadPositions_DCode
    ''' <summary>
    ''' Stroke-type arrays: each entry becomes a D02 move to StartPosition and a D01 draw to
    ''' EndPosition with its aperture's D-code.
    ''' </summary>
    Private _traceDCodeArray() As TracePositions_DCode
    Private _groundContactTraceDCodeArray() As TracePositions_DCode
    Private _antiTraceDCodeArray() As TracePositions_DCode
    Private _planes_Trace_DCodeArray() As TracePositions_DCode
    Private _textDCodeArray() As TracePositions_DCode
    Private _couponOutlineDCodeArray() As TracePositions_DCode
    Private _crosshairDCodeArray() As TracePositions_DCode
    Private _soldermask_CoverlayTracesDCodeArray() As TracePositions_DCode
    ''' <summary>
    ''' One entry per hole from HoleList, written as flashes into the drill image.
    ''' </summary>
    Private _holesDCodeArray() As HolePositions_DCode

    ''' <summary>
    ''' NEGATIVE is 0, the default value, so a TracePositions_DCode entry whose Polarity is never
    ''' set reads as NEGATIVE; only Process_Strings sets it and only Build_Text_DCode_String reads
    ''' it.
    ''' </summary>
    Public Enum ePolarity
        NEGATIVE = 0
        POSITIVE = 1
    End Enum

#End Region

#Region "Structures"

    ''' <summary>
    ''' IsHole is set only for index-hole openings in the mask array and defaults to False
    ''' everywhere else.
    ''' </summary>
    Private Structure PadPositions_DCode
        Dim DCode As String
        Dim Position As PointF
        Dim Layer As Integer
        Dim IsHole As Boolean
    End Structure

    ''' <summary>
    ''' Start and end layers are recorded by Process_Holes next to the hole centre.
    ''' </summary>
    Private Structure HolePositions_DCode
        Dim DCode As String
        Dim Position As PointF
        Dim Layer_Start As Integer
        Dim Layer_End As Integer
    End Structure

    ''' <summary>
    ''' Start and end points for one stroke; Polarity is filled in only for text entries.
    ''' </summary>
    Private Structure TracePositions_DCode
        Dim DCode As String
        Dim StartPosition As PointF
        Dim EndPosition As PointF
        Dim Layer As Integer
        Dim Polarity As ePolarity
    End Structure

    ''' <summary>
    ''' ApertureSize stays in engine units; conversion to millimetres happens only when
    ''' Build_Aperture_DCode_String writes the definition.
    ''' </summary>
    Private Structure Aperture_DCode
        Dim DCode As String
        Dim ApertureSize As SizeF
        Dim Shape As eGERBER_APERTURE_SHAPE
    End Structure

#End Region

#Region "Constants"
    ''' <summary>
    ''' M02* ends every Gerber file written by this class.
    ''' </summary>
    Private Const End_Of_Program_Marker As String = "M02*"

#End Region

End Class
