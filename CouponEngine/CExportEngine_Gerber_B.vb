#Region "Option Statements"

Option Strict Off
Option Explicit On
Option Infer On

#End Region

#Region "Imports Statements"

Imports System.Globalization
Imports System.Text
Imports System.Drawing
Imports Metrics

#End Region

'The CExportEngine_Gerber_B class has all of the common functions the are used to export gerber files when exporting RS-274X format gerbers
Public NotInheritable Class CExportEngine_Gerber_B

#Region "Private Constant Declarations"

    ''' <summary>
    ''' Gerber reserves the D-codes below 10 for operations such as D01 draw, D02 move and D03
    ''' flash, so aperture numbering starts here. The first new aperture registered is D10, the next
    ''' new one D11, and so on.
    ''' </summary>
    Private Const INT_STARTING_DCODE As Integer = 10
    Private Const STR_SINGLE_FORMAT As String = "##0.000" 'call to covert single point decimal to string with formatting
    ''' <summary>
    ''' Written as the last line of every file; nothing may be written after it.
    ''' </summary>
    Private Const End_Of_Program_Marker As String = "M02*"

#End Region

#Region "Private Structures"

    'The Aperture_DCode structure has the information required to create an aperture based on the variables inside of it that are used as the parameters to create each aperture
    'these Aperture objects are then assigned a DCode that identify that aperture in all of the commands below
    Private Structure Aperture_DCode
        ''' <summary>
        ''' Holds the whole code including the letter, for example "D10", so it can follow "AD" in a
        ''' definition and "G54" in a selection without change.
        ''' </summary>
        Public DCode As String
        ''' <summary>
        ''' Held in the coupon's stored units and scaled by the units multiplier only when written.
        ''' For a round aperture Width is the diameter and Height is not written.
        ''' </summary>
        Public ApertureSize As Drawing.SizeF
        ''' <summary>
        ''' ROUND is written as a circle; SQUARE and RECTANGLE are both written as an R aperture
        ''' with width and height.
        ''' </summary>
        Public Shape As eGERBER_APERTURE_SHAPE
    End Structure

    'The PadPositions_DCode structure has all of the information needed to flash a pad
    'the location the pad is at, the DCode assigned to identify the aperture to flash it with and the layer number the pad is on
    Private Structure PadPositions_DCode
        Public DCode As String 'name that identifies the aperture definition
        Public Position As PointF
        ''' <summary>
        ''' Compared for equality with each stackup layer number during export; an entry whose
        ''' number matches no layer is never written.
        ''' </summary>
        Public Layer As Integer
        ''' <summary>
        ''' True only for the index hole openings added by Process_Soldermask_Pads_And_Holes. Such
        ''' entries go to both mask files whatever their Layer is.
        ''' </summary>
        Public IsHole As Boolean
    End Structure

    'The TracePositions_DCode structure is used identify all of the lines or arcs that would be drawn using the DCode of the aperture to use as well as the start and end points
    'of that line.
    Private Structure TracePositions_DCode
        Public DCode As String 'name that identifies the aperture definition
        Public StartPosition As PointF
        Public EndPosition As PointF
        Public Layer As Integer
        ''' <summary>
        ''' Only text strokes set this field; the other trace arrays take polarity from the layer
        ''' type inside their Build_ functions.
        ''' </summary>
        Public Polarity As ePOLARITY
    End Structure

    'The HolePositions_DCode is used to identify all of the holes, the DCode identifier for which aperture to use to draw a hole, the location to draw the hole at and the layers to start
    'drawing the hole at, Since holes may start partially thru the board and need to extend thru the starting layer to the ending layer, if they extend to the ending layer. In the mode
    'thta holes are plotted as lines on the various layers, that extend from the starting layer to the ending layer thru anny intermediate layers. In that mode at each layer the hole goes thru
    'the location of the start and end of that line on that layer is the same and is called a pad, defined by the Layer_Start variable, which corresponds to the number of the layer that that
    'pad should be drawn on.
    Private Structure HolePositions_DCode
        Public DCode As String 'name that identifies the aperture definition
        Public Position As PointF
        Public Layer_Start As Integer
        Public Layer_End As Integer
    End Structure

#End Region

#Region "Private Variables"

    Private _CEngineRef As CCouponEngine
    ''' <summary>
    ''' Set at the start of each export and read while the signal pad array is built.
    ''' </summary>
    Private _blnSuppressRedundantInnerLayerPads As Boolean

    'these arrays form the complete set of arrays that accumulate  the unique Aperture_DCodes for a construct type and the positions of the various construct
    'types on the various layers
    Private _apertures_DCode_Array() As Aperture_DCode
    Private _signalPadsDCodeArray() As PadPositions_DCode
    Private _coplanargroundPadsDCodeArray() As PadPositions_DCode
    Private _groundPadsDCodeArray() As PadPositions_DCode
    Private _antiPadsDCodeArray() As PadPositions_DCode
    Private _thievingPadsDCodeArray() As PadPositions_DCode
    Private _soldermask_CoverlayPads_And_Holes_DCodeArray() As PadPositions_DCode
    Private _groundContactPadDCodeArray() As PadPositions_DCode
    Private _planes_Pads_DCodeArray() As PadPositions_DCode
    Private _traceDCodeArray() As TracePositions_DCode
    Private _groundContactTraceDCodeArray() As TracePositions_DCode
    Private _antiTraceDCodeArray() As TracePositions_DCode
    Private _planes_Trace_DCodeArray() As TracePositions_DCode
    Private _textDCodeArray() As TracePositions_DCode
    Private _couponOutlineDCodeArray() As TracePositions_DCode
    Private _crosshairDCodeArray() As TracePositions_DCode
    Private _soldermask_CoverlayTracesDCodeArray() As TracePositions_DCode 'array to hold the pads put down as traces for soldermask/ coverlay
    Private _holesDCodeArray() As HolePositions_DCode

#End Region

#Region "Public Functions"

    'use New to set the environment for generating the gerber File in RS-274X
    Public Sub New(ByRef a_ce As CCouponEngine)

        ' Every accumulation array below starts with one element and only ever grows by one, so
        ' its last element is always a blank spare slot. Each Process_ function fills that spare
        ' slot and then grows the array. Every export loop stops at UBound - 1, so the spare slot
        ' is never written to a file. With no constructs of a kind the array keeps just the spare
        ' slot, UBound is 0, and a loop from 0 To -1 writes nothing. The arrays are sized only
        ' here, so each call to Export_RS274X on the same instance adds to whatever an earlier
        ' call left in them.
        _CEngineRef = a_ce

        'do not allow there to be zero length arrays
        ReDim _apertures_DCode_Array(0)
        ReDim _holesDCodeArray(0)
        ReDim _signalPadsDCodeArray(0)
        ReDim _coplanargroundPadsDCodeArray(0)
        ReDim _groundPadsDCodeArray(0)
        ReDim _antiPadsDCodeArray(0)
        ReDim _thievingPadsDCodeArray(0)
        ReDim _groundContactPadDCodeArray(0)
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

    'Export_RS274X calls other functions and is what creates the accumulated DCode arraysto create the
    'gerber files for distribution to the vendor
    Public Sub Export_RS274X(ByVal a_strDirectory As String, _
                                 ByVal a_strTopLayer_Filename As String, _
                                 ByVal a_strBottomLayer_Filename As String, _
                                 ByVal a_strInnerPlaneLayer_Filename As String, _
                                 ByVal a_strInnerSignalLayer_Filename As String, _
                                 ByVal a_strSoldermaskUpper_Filename As String, _
                                 ByVal a_strSoldermaskLower_Filename As String, _
                                 ByVal a_strCoverlayUpper_Filename As String, _
                                 ByVal a_strCoverlayLower_Filename As String, _
                                 ByVal a_strCouponOutline_Filename As String, _
                                 ByVal a_strIdentUpper_Filename As String, _
                                 ByVal a_strIdentLower_Filename As String, _
                                 ByVal a_strDrills_Filename As String, _
                                 ByVal a_blnUseFileExension As Boolean, _
                                 ByVal a_strFileExtension As String, _
                                 ByVal blnSuppressRedundantInnerLayerPads As Boolean, _
                                 ByVal eCoatingType As eCOATING_TYPE)

        ' This must be stored before Generate_Apertures_And_DCodes runs. Process_SignalPads reads
        ' it while it fills the signal pad array. Setting it later in this method would not change
        ' which pads are exported this time.
        _blnSuppressRedundantInnerLayerPads = blnSuppressRedundantInnerLayerPads


        'based on the constructs present in the CCoupon object in the CEngine class
        'populate the Aperture_DCode, TracePositions_DCode, PadPositions_DCode and HolePositions_DCode
        'structures with the a unique DCode name an the parameters needed to draw the construct.
        'In the 1.3 versions of the project 1 module for each construct collected all of the lines for that construct and put a raw 2D arry
        'this tield the problem that no line could be drawn over the area already drawn by a line it was ovewriting the area at each level and
        'voids were left where positive polarity planes had enegative polarity traces drawn over it.
        Generate_Apertures_And_DCodes()

        'the units multiplier is used to change the units for each DCode string that defines an aperture, this is needed so that the correct size is
        'made for a given unit set, inch, mil, micron or mm.
        Dim sngUnitsMultiplier As Single = GetUnits_Multiplier()

        'create variables to store an individual DCode string, these strings will be used to define each of the different apertures
        'so that they can be flashed by their DCode identifier
        Dim strLayer_Full_Filename As String = String.Empty 'name and path of the gerber file
        Dim strCurrent_DCode_String As String = String.Empty
        Dim strTopBottomLayerCurrent_Individual_DCode_String As String
        Dim strHolesCurrent_DCode_String As String = String.Empty
        Dim strCouponOutlineCurrent_DCode_String As String = String.Empty
        Dim strAntiPadCurrent_DCode_String As String = String.Empty

        Dim strFileExtension As String = ""
        'if we are modifying the file names by adding an extension set the file extension to
        'the value set in the param file, if no file extension is needed set the extension to
        'an empty string
        If a_blnUseFileExension = False Then
            strFileExtension = ""
        Else
            ' The dot is added here, so a_strFileExtension is expected without one: "gbr" gives
            ' ".gbr", while ".gbr" would give "..gbr". When the flag is False the filenames are
            ' used exactly as passed.
            strFileExtension = "." & a_strFileExtension
        End If

        'initialize negitive layer determination variable
        Dim blnPlaneIsNegPolarity As Boolean = False
        ' Each layer's branch reassigns these before any feature is written, so a plane's flags do
        ' not carry into the signal layer that follows it.
        Dim blnLayerIsAPlane As Boolean = False

        ' Layers are matched by number, not by position in LayersList. The top and bottom files
        ' therefore follow FirstLayerNumber and LastLayerNumber whatever order the list has.
        Dim intFirstLayerNumber As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayerNumber As Integer = _CEngineRef.StackupRef.LastLayerNumber
        'write out one gerber file for each layer of the stackup
        For intCounterVariable As Integer = 0 To _CEngineRef.StackupRef.LayersList.Count - 1

            'based on the layer we are currently exporting, build the name and path of the gerber file
            Dim intCurrentLayer_Number As Integer = _CEngineRef.StackupRef.LayersList.Item(intCounterVariable).LayerNumber

            ' The first and last layer numbers get the top and bottom filenames whatever their
            ' type; only inner layers are named by type plus layer number. The plane test comes
            ' before the signal test, so a layer reported as both a plane and a signal layer is
            ' exported as a plane.
            If intCurrentLayer_Number = intFirstLayerNumber Then
                strLayer_Full_Filename = a_strDirectory & "\" & a_strTopLayer_Filename & strFileExtension
                'test to see if this layer is a plane or signal layer or plane layer or a mixed layer being processed as a plane
                If _CEngineRef.IsPlaneLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayer_Number) Then

                    blnLayerIsAPlane = True
                    blnPlaneIsNegPolarity = IsPlaneNegative(intCurrentLayer_Number)

                ElseIf _CEngineRef.IsSignalLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intCurrentLayer_Number) Then

                    blnLayerIsAPlane = False
                    blnPlaneIsNegPolarity = False
                End If

            ElseIf intCurrentLayer_Number = intLastLayerNumber Then
                strLayer_Full_Filename = a_strDirectory & "\" & a_strBottomLayer_Filename & strFileExtension
                'test to see if this layer is a plane or signal layer
                If _CEngineRef.IsPlaneLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayer_Number) Then

                    blnLayerIsAPlane = True
                    blnPlaneIsNegPolarity = IsPlaneNegative(intCurrentLayer_Number)

                ElseIf _CEngineRef.IsSignalLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intCurrentLayer_Number) Then

                    blnLayerIsAPlane = False
                    blnPlaneIsNegPolarity = False
                End If

            ElseIf _CEngineRef.IsPlaneLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayer_Number) Then
                'determine if from the polarity list if the plane is pos or neg and based on that set the value of blnPlaneIsNegPolarity accordingly so that apertures are created correctly
                strLayer_Full_Filename = a_strDirectory & "\" & a_strInnerPlaneLayer_Filename & CStr(intCurrentLayer_Number) + strFileExtension
                ' Inner plane files are named from the prefix, the layer number and the extension.
                ' For example, prefix P, layer 3 and extension gbr give P3.gbr in the target
                ' directory. Polarity is looked up for each plane because it flips the LP state
                ' written for every feature on the layer.
                blnLayerIsAPlane = True
                blnPlaneIsNegPolarity = IsPlaneNegative(intCurrentLayer_Number)

            ElseIf _CEngineRef.IsSignalLayer(intCurrentLayer_Number) Or _CEngineRef.IsMixedLayerProcessedAsSignal(intCurrentLayer_Number) Then

                ' Inner signal layers use the same naming with their own prefix. Both flags are
                ' cleared so every feature is written with normal signal polarity.
                strLayer_Full_Filename = a_strDirectory & "\" & a_strInnerSignalLayer_Filename & CStr(intCurrentLayer_Number) & strFileExtension
                blnLayerIsAPlane = False
                blnPlaneIsNegPolarity = False

            End If

            ' Append is False, so each export replaces a file of the same name instead of adding
            ' to it.
            Dim Layer_Output_StreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(strLayer_Full_Filename, _
                                                                                                    False, System.Text.Encoding.ASCII)

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Layer_Output_StreamWriter.WriteLine("%MOMM*%")
            ' Coordinates are written with four implied decimal places and no decimal point, as
            ' this line declares: 4 integer and 4 decimal digits, absolute values, leading zeros
            ' may be omitted. The largest coordinate that fits is 9999.9999 mm. GetNumberFormat
            ' must keep four decimal digits to match this declaration.
            Layer_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            ' Zero image offset on both axes, so every object lands exactly at the coordinates
            ' written.
            Layer_Output_StreamWriter.WriteLine("%OFA0B0*%")
            ' Scale factor 1 on both axes. Sizes and coordinates are already converted to
            ' millimetres by the units multiplier and must not be scaled again here.
            Layer_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'create and export the information to the gerber file for creating the apertures in gerber 274x
            For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                ' Every file defines the complete aperture list, whether or not it uses each code,
                ' so a D-code names the same size and shape in every file this export writes.
                ' Definitions must precede the first G54 selection, which is why they follow the
                ' header directly.
                strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
                Layer_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
            Next

            'There are no aperture selections/draws that are common to all layers that need to be exported

            'build and export all of the plane cutout features that are the same on all of the layers
            'all of the shapes that need to be cutout in the plane layers for holes and pads, sliver structures and cutout traces
            'will be drawn as traces of a class that overwrites a square around the cutout site after all of the primitives that would
            'be in the plane are flashed, this ensures that the cutout is noy overwritten by an overlapping flash of a pad.
            'As a result the cutouts are exported from this array of pads to be flashed in these case starts with the name
            'StrPlaneCutouts xxx then the DCode value after that.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Gerber objects are rendered in file order, and a later object covers whatever
            ' earlier ones drew at the same spot. The blocks below follow that order: plane
            ' flashes first, then the ground contacts, then the anti features that clear through
            ' them, then traces, text and pads drawn back over the clearances. Moving a block
            ' changes the final image of the layer even though the same objects are written.
            For intCount_FlashPad_DCodes As Integer = 0 To UBound(_planes_Pads_DCodeArray) - 1
                'This block flashes rectangles used to cutout for pad features on planes
                'in the plane so that those items will not connect to the plane
                If _planes_Pads_DCodeArray(intCount_FlashPad_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_Planes_Pads_DCode_String(intCount_FlashPad_DCodes, sngUnitsMultiplier, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'this block exports a coppper pad that makes the contact between the floating ground for a coplanar ground.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Ground contact pads and traces are written before the anti features, so an anti pad
            ' or anti trace that overlaps them cuts into them on positive layers.
            For intgroundContactPad As Integer = 0 To UBound(_groundContactPadDCodeArray) - 1
                If _groundContactPadDCodeArray(intgroundContactPad).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_GroundContactPads_DCode_String(intgroundContactPad, sngUnitsMultiplier)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'this block exports a coppper trace that makes the contact between the floating ground for a coplanar ground.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            For intgroundContactTrace As Integer = 0 To UBound(_groundContactTraceDCodeArray) - 1
                If _groundContactTraceDCodeArray(intgroundContactTrace).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_GroundContactTraces_DCode_String(intgroundContactTrace, sngUnitsMultiplier)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export the vendor specified anti pad features, will be positive polarity images
            'for positive polarity images i.e. PTH's Theses are just shapes, for negative polarity images these are shapes
            'that sit inside of the anti pad and are negative in polarity overwriting a portion of the hole over the selected layer(s).
            'can be used to make a negative image of a shape inside of a pad.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Anti pads come after the plane flashes and ground contacts, so on a positive layer
            ' their clear flashes cut only those earlier features. Traces and pads written after
            ' them are drawn over the clearance again. On a negative plane the anti pads are
            ' flashed dark instead, because in that inverted image dark marks the areas where
            ' copper is removed.
            For intCount_AntiPad_DCodes As Integer = 0 To UBound(_antiPadsDCodeArray) - 1
                'Block has all of the vendor specified anti pads being exported, by the time this code executes all of the anti pad DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _antiPadsDCodeArray(intCount_AntiPad_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_AntiPads_DCode_String(intCount_AntiPad_DCodes, sngUnitsMultiplier, blnLayerIsAPlane, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export the vendor specified anti traces, will be positive polarity images
            'for positive polarity images i.e. PTH's Theses are just shapes, for negative polarity images these are shapes
            'that sit inside of the anti pad and are negative in polarity overwriting a portion of the hole over the selected layer(s).
            'can be used to make a negative image of a shape inside of a pad.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            For intCount_AntiTraces_DCodes As Integer = 0 To UBound(_antiTraceDCodeArray) - 1
                'Block has all of the vendor specified anti traces being exported, by the time this code executes all of the anti traces DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _antiTraceDCodeArray(intCount_AntiTraces_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_AntiTraces_DCode_String(intCount_AntiTraces_DCodes, sngUnitsMultiplier, blnLayerIsAPlane, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export all of the coupon traces of the selected layer.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Traces are written after the anti features, so copper that crosses a clearance is
            ' drawn back in.
            For intCount_Trace_DCodes As Integer = 0 To UBound(_traceDCodeArray) - 1
                'Block has all of the coupon generated traces being exported, by the time this code executes all of the traces DCode arrays have been poulated
                'and they will be exported to the top and bottom layer file by calling the Build_Traces_DCode_String sub from here
                'These Traces may be on the top or bottom layer or an inner layer and can be on a trace category layers like Signal, Ground, etc.
                'by using their layer numbers
                If _traceDCodeArray(intCount_Trace_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_Traces_DCode_String(intCount_Trace_DCodes, sngUnitsMultiplier, blnLayerIsAPlane, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'if the text rendering is set to aperture, the call back in for exporting that text
            'Export all of the text that is being used for the ident text
            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then

                strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
                ' In COPPER mode text strokes go into the copper files according to their layer
                ' number. In IDENT mode this block is skipped and the strokes go to the ident
                ' files instead, so text is never written in both places.
                For intCount_Text_DCodes As Integer = 0 To UBound(_textDCodeArray) - 1
                    'Block has all of the coupon generated Text Strokes being exported, by the time this code executes all of the texts DCode arrays have been poulated
                    'and they will be exported to the top and bottom layer file by calling the Build_Text_DCode_String sub from here
                    'These strokes may be on the top or bottom layers or an inner layer and can be on a any layer
                    'by using their layer numbers
                    If _textDCodeArray(intCount_Text_DCodes).Layer = intCurrentLayer_Number Then
                        strTopBottomLayerCurrent_Individual_DCode_String = _
                        Build_Text_DCode_String(intCount_Text_DCodes, sngUnitsMultiplier)
                        Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                    End If
                Next

            End If

            'Export all of the signal pads for the vendor defined connectors
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Pads are the last copper features apart from thieving, so a pad flashed over an anti
            ' pad or a trace end is fully present in the final image. With suppression on,
            ' redundant inner signal pads were never added to _signalPadsDCodeArray and so never
            ' reach this loop.
            For intCount_SignalPad_DCodes As Integer = 0 To UBound(_signalPadsDCodeArray) - 1
                'Block has all of the vendor specified Signal Pad connectors being exported, by the time this code executes all of the pad DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _signalPadsDCodeArray(intCount_SignalPad_DCodes).Layer = intCurrentLayer_Number Then
                    Dim intlayer As Integer = intCurrentLayer_Number
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_SignalPads_DCode_String(intCount_SignalPad_DCodes, sngUnitsMultiplier, blnLayerIsAPlane, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export all of the ground pads for the vendors defined connectors.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            For intCount_GroundPad_DCodes As Integer = 0 To UBound(_groundPadsDCodeArray) - 1
                'Block has all of the vendor specified Ground Pad connectors being exported, by the time this code executes all of the pad DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _groundPadsDCodeArray(intCount_GroundPad_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_GroundPads_DCode_String(intCount_GroundPad_DCodes, sngUnitsMultiplier, blnLayerIsAPlane, blnPlaneIsNegPolarity)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export all of the coplanar ground pads for the vendors defined connectors.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Coplanar ground pads are always written dark, whatever the layer's polarity.
            For intCount_CoplanarGroundPad_DCodes As Integer = 0 To UBound(_coplanargroundPadsDCodeArray) - 1
                'Block has all of the vendor specified Coplanar ground Pad connectors being exported, by the time this code executes all of the pad DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _coplanargroundPadsDCodeArray(intCount_CoplanarGroundPad_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_CoplanarGroundPads_DCode_String(intCount_CoplanarGroundPad_DCodes, sngUnitsMultiplier)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'Export all of the thieving pad features, will be positive polarity images
            'for positive polarity images i.e. PTH's Theses are just shapes, for negative polarity images these are shapes
            'that sit inside of the anti pad and are negative in polarity overwriting a portion of the hole over the selected layer(s).
            'can be used to make a negative image of a shape inside of a pad.
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Thieving pads are written last on every layer and always dark, so nothing later in
            ' the file clears them.
            For intCount_ThievingPad_DCodes As Integer = 0 To UBound(_thievingPadsDCodeArray) - 1
                'Block has all of the vendor specified theiving pads being exported, by the time this code executes all of the anti pad DCode arrays have been poulated
                'and they will be exported along with whatever constructs they are under.
                If _thievingPadsDCodeArray(intCount_ThievingPad_DCodes).Layer = intCurrentLayer_Number Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_ThievingPads_DCode_String(intCount_ThievingPad_DCodes, sngUnitsMultiplier)
                    Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'close the streamwriter for the current layer being written out
            Layer_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Layer_Output_StreamWriter.Close()

        Next

        'now that the text has been converted into traces to be rendered to the rendertarget the new trace DCodes will be generated
        'at the end fo the existing traces, for strok rendered ident, the text will always go on the outer layers
        'since the text will always be on the outer layers and the layer number for the outer layer will not change from zero to N, they
        'do not have to be part of a For... Next loop and will have the number of the layer they will ending up on either the number of 1st or last layer
        'the layer number of 1st layer in the case of top ident and the number of the last layer in the case of bottom ident

        'export the ident upper
        If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then

            ' Ident files are written only in IDENT mode. In COPPER mode the text has already
            ' gone into the copper files and no ident files are created.
            Dim strIdentUpperLayer_Full_Filename As String = a_strDirectory & "\" & a_strIdentUpper_Filename & strFileExtension 'name and path of the gerber file for the ident upper
            Dim Ident_Upper_Layer_Output_StreamWriter As System.IO.StreamWriter = _
                    New System.IO.StreamWriter(strIdentUpperLayer_Full_Filename, False, System.Text.Encoding.ASCII)

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Ident_Upper_Layer_Output_StreamWriter.WriteLine("%MOMM*%")
            Ident_Upper_Layer_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Ident_Upper_Layer_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Ident_Upper_Layer_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'create and export the information to the gerber file for creating the apertures in gerber 274x
            For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
                Ident_Upper_Layer_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
            Next

            'There are no aperture selects that are common to all layers that need to be exported

            'Export all of the crosshair lines being used for the ident text
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' Only crosshair lines on the first layer number go in the upper file. Those on the
            ' last layer go in the lower file, and crosshairs on any other layer appear in
            ' neither.
            For intCount_TraceDCodes As Integer = 0 To UBound(_crosshairDCodeArray) - 1
                'Block has all of the coupon generated traces being exported, by the time this code executes all of the traces DCode arrays have been poulated
                'and they will be exported to the top and bottom layer file by calling the Build_Traces_DCode_String sub from here
                'These traces will be on the top or bottom layer
                If _crosshairDCodeArray(intCount_TraceDCodes).Layer = intFirstLayerNumber Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_Crosshair_DCode_String(intCount_TraceDCodes, sngUnitsMultiplier)
                    Ident_Upper_Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'when IDENT literals font otherwise if APERTURE, render text as traces
            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then

                'Export all of the text that is being used for the ident text
                strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
                ' Uses the same first-layer filter as the crosshairs. In IDENT mode, strokes on
                ' inner layers are written to no file, because the copper loop writes text only in
                ' COPPER mode.
                For intCount_TextDCodes As Integer = 0 To UBound(_textDCodeArray) - 1
                    'Block has all of the coupon generated Text Strokes being exported, by the time this code executes all of the texts DCode arrays have been poulated
                    'and they will be exported to the top and bottom layer file by calling the Build_Text_DCode_String sub from here
                    'These strokes will be on the top or bottom layer
                    If _textDCodeArray(intCount_TextDCodes).Layer = intFirstLayerNumber Then
                        strTopBottomLayerCurrent_Individual_DCode_String = _
                        Build_Text_DCode_String(intCount_TextDCodes, sngUnitsMultiplier)
                        Ident_Upper_Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                    End If
                Next

            End If

            'close the streamwriter for the current layer being written out
            Ident_Upper_Layer_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Ident_Upper_Layer_Output_StreamWriter.Close()

        End If

        'export the ident lower
        If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then


            ' Mirrors the upper ident file, but every filter uses the last layer number instead of
            ' the first.
            Dim strIdentLowerLayer_Full_Filename As String = a_strDirectory & "\" & a_strIdentLower_Filename & strFileExtension 'name and path of the gerber file for the ident lower
            Dim Ident_Lower_Layer_Output_StreamWriter As System.IO.StreamWriter = _
                    New System.IO.StreamWriter(strIdentLowerLayer_Full_Filename, False, System.Text.Encoding.ASCII)

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Ident_Lower_Layer_Output_StreamWriter.WriteLine("%MOMM*%")
            Ident_Lower_Layer_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Ident_Lower_Layer_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Ident_Lower_Layer_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'create and export the information to the gerber file for creating the apertures in gerber 274x
            For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
                Ident_Lower_Layer_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
            Next

            'There are no aperture selects that are common to all layers that need to be exported

            'Export all of the crosshair lines being used for the ident text
            strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
            ' The lower ident file takes only the crosshairs whose layer equals the last layer
            ' number.
            For intCount_TraceDCodes As Integer = 0 To UBound(_crosshairDCodeArray) - 1
                'Block has all of the coupon generated traces being exported, by the time this code executes all of the traces DCode arrays have been poulated
                'and they will be exported to the top and bottom layer file by calling the Build_Traces_DCode_String sub from here
                'These traces will be on the top or bottom layer
                If _crosshairDCodeArray(intCount_TraceDCodes).Layer = intLastLayerNumber Then
                    strTopBottomLayerCurrent_Individual_DCode_String = _
                    Build_Crosshair_DCode_String(intCount_TraceDCodes, sngUnitsMultiplier)
                    Ident_Lower_Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                End If
            Next

            'when IDENT literals font otherwise if APERTURE, render text as traces
            If _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then

                'Export all of the text that is being used for the ident text
                strTopBottomLayerCurrent_Individual_DCode_String = String.Empty
                For intCount_TextDCodes As Integer = 0 To UBound(_textDCodeArray) - 1
                    'Block has all of the coupon generated Text Strokes being exported, by the time this code executes all of the texts DCode arrays have been poulated
                    'and they will be exported to the top and bottom layer file by calling the Build_Text_DCode_String sub from here
                    'These strokes will be on the top or bottom layer
                    If _textDCodeArray(intCount_TextDCodes).Layer = intLastLayerNumber Then
                        strTopBottomLayerCurrent_Individual_DCode_String = _
                        Build_Text_DCode_String(intCount_TextDCodes, sngUnitsMultiplier)
                        Ident_Lower_Layer_Output_StreamWriter.WriteLine(strTopBottomLayerCurrent_Individual_DCode_String)
                    End If
                Next

            End If

            'close the streamwriter for the current layer being written out
            Ident_Lower_Layer_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Ident_Lower_Layer_Output_StreamWriter.Close()

        End If

        'Export all of the coupon outline features
        'They will be exported to their own file
        Dim strCouponOutlineLayerFullFilename As String = a_strDirectory & "\" & a_strCouponOutline_Filename & strFileExtension 'name and path of the gerber file for the coupon outline
        ' The outline is written once to its own file rather than per layer, and every segment is
        ' dark.
        Dim Coupon_Outline_Layer_Output_StreamWriter As System.IO.StreamWriter = _
            New System.IO.StreamWriter(strCouponOutlineLayerFullFilename, False, System.Text.Encoding.ASCII)

        'Insert the header into the file that specifies the units as mm and the formatting for the decmal places
        Coupon_Outline_Layer_Output_StreamWriter.WriteLine("%MOMM*%")
        Coupon_Outline_Layer_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
        Coupon_Outline_Layer_Output_StreamWriter.WriteLine("%OFA0B0*%")
        Coupon_Outline_Layer_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

        'create and export the information to the gerber file for creating the apertures in gerber 274x
        For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
            strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
            Coupon_Outline_Layer_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
        Next

        ' There is no layer filter here; every outline segment goes to this file.
        For intCount_CouponOutlineDCodes As Integer = 0 To UBound(_couponOutlineDCodeArray) - 1
            'Block writes out all of the coupon outline features of the board geometry to the outline file
            strCouponOutlineCurrent_DCode_String = _
            Build_CouponOutline_DCode_String(intCount_CouponOutlineDCodes, sngUnitsMultiplier)
            Coupon_Outline_Layer_Output_StreamWriter.WriteLine(strCouponOutlineCurrent_DCode_String)
        Next

        'close the DCodeOutline file for this module
        Coupon_Outline_Layer_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
        Coupon_Outline_Layer_Output_StreamWriter.Close()

        'Export the holes to their own file
        Dim strHoles_Full_Filename As String = a_strDirectory & "\" & a_strDrills_Filename & strFileExtension 'name and path of the gerber file for the holes
        ' Holes are written as Gerber flashes of hole-sized apertures, using the same header and
        ' aperture list as the other files.
        Dim Holes_Layer_Output_StreamWriter As System.IO.StreamWriter = _
            New System.IO.StreamWriter(strHoles_Full_Filename, False, System.Text.Encoding.ASCII)

        'insert the desired header into the file
        Holes_Layer_Output_StreamWriter.WriteLine("%MOMM*%")
        Holes_Layer_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
        Holes_Layer_Output_StreamWriter.WriteLine("%OFA0B0*%")
        Holes_Layer_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

        'create and export the information to the gerber file for creating the apertures in gerber 274x
        For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
            strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
            Holes_Layer_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
        Next

        ' Every hole is flashed once at its centre, whatever its start and end layers.
        For intCount_HolesDCodes As Integer = 0 To UBound(_holesDCodeArray) - 1
            'Block writes out the holes to the holes file
            strHolesCurrent_DCode_String = _
            Build_Holes_DCode_String(intCount_HolesDCodes, sngUnitsMultiplier)
            Holes_Layer_Output_StreamWriter.WriteLine(strHolesCurrent_DCode_String)
        Next

        'close the DCodeHole file for this module
        Holes_Layer_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
        Holes_Layer_Output_StreamWriter.Close()

        ' Soldermask and coverlay are exclusive. SOLDERMASK writes the soldermask pair, COVERLAY
        ' writes the coverlay pair, and any other coating type writes neither pair.
        If eCoatingType = eCOATING_TYPE.SOLDERMASK Then

            'Export the soldermask layers (upper and lower)
            'Export the holes and pads and coplanar grounds and ground connectors to the soldermasklayers
            Dim strSoldermaskUpperLayer As String = a_strDirectory & "\" & a_strSoldermaskUpper_Filename & strFileExtension 'name and path of the gerber file for the upper soldermask layer
            Dim strSoldermaskLowerLayer As String = a_strDirectory & "\" & a_strSoldermaskLower_Filename & strFileExtension 'name and path of the gerber file for the lower soldermask layer
            ' Both writers stay open together because each entry is routed to the upper file, the
            ' lower file or both in a single pass.
            Dim Soldermask_Layer_Upper_Output_StreamWriter As System.IO.StreamWriter = _
                New System.IO.StreamWriter(strSoldermaskUpperLayer, False, System.Text.Encoding.ASCII)
            Dim Soldermask_Layer_Lower_Output_StreamWriter As System.IO.StreamWriter = _
                New System.IO.StreamWriter(strSoldermaskLowerLayer, False, System.Text.Encoding.ASCII)

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Soldermask_Layer_Upper_Output_StreamWriter.WriteLine("%MOMM*%")
            Soldermask_Layer_Upper_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Soldermask_Layer_Upper_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Soldermask_Layer_Upper_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Soldermask_Layer_Lower_Output_StreamWriter.WriteLine("%MOMM*%")
            Soldermask_Layer_Lower_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Soldermask_Layer_Lower_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Soldermask_Layer_Lower_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'Begin by copying all of the apertures that are needed for the pads into the layer.
            For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                'create and export the information to the gerber file for creating the apertures in gerber 274x
                strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
                'the aperture definitions need to be inserted before everything else
                'the pads need these definitions, the traces do not they draw them real time
                Soldermask_Layer_Upper_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
                ' The same definitions go into both mask files, so an entry routed to either file
                ' finds its D-code defined.
                Soldermask_Layer_Lower_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
            Next

            Dim strPadCurrent_DCode_String As String = String.Empty
            Dim strTraceCurrent_DCode_String As String = String.Empty

            'adding the soldermask and coverlay pads to the soldermask & coverlay layers
            For intCount_PadDCodes As Integer = 0 To UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) - 1
                'Block exports all of the vendor specified cutouts for the ground planes
                'inserts a gap between the coplanar grounds and the floater grounds
                'inserts a gap  between the coplanar grounds and other actieve constructs on the layer
                'because the DCodes will get re-used, the code to export the apertures for these pads which is a loop from zero to UBound_...
                'can only be placed before this loop, since it can not be contained in it, and can not be after it since it needs to be before the exports as well.
                'therefore all of the implementations of this for loop write the apertures definitions at the beginning of the layer output for that layer.
                strPadCurrent_DCode_String = _
                Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(intCount_PadDCodes, sngUnitsMultiplier)

                ' IsHole entries go to both mask files whatever their layer. Only the start layer
                ' is stored for them, so routing them by layer would open only one side.
                If _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).IsHole = True Then
                    Soldermask_Layer_Upper_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                    Soldermask_Layer_Lower_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).Layer = intFirstLayerNumber Then
                    ' Pads on the first layer open the upper mask and pads on the last layer open
                    ' the lower mask. Pads on inner layers match neither test and are not written
                    ' to either mask file.
                    Soldermask_Layer_Upper_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).Layer = intLastLayerNumber Then
                    Soldermask_Layer_Lower_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                End If
            Next

            'as for pads, there will be no copy of soldermask/ coverlay traces on the drill layer
            For intCount_TraceDCodes As Integer = 0 To UBound(_soldermask_CoverlayTracesDCodeArray) - 1
                'Block exports all of the generated cutout traces for the ground planes
                'inserts a gap between the coplanar grounds and the floater grounds
                'inserts a gap  between the coplanar grounds and other actieve constructs on the layer
                'because the DCodes will get re-used, the code to export the apertures for these pads which is a loop from zero to UBound_...
                'can only be placed before this loop, since it can not be contained in it, and can not be after it since it needs to be before the exports as well.
                'therefore all of the implementations of this for loop write the apertures definitions at the beginning of the layer output for that layer.
                'on soldermask and coverlay layer only a copy of the traces generated is made and no traces will be generated. soldermasks/ coverlay properly formed into
                'a gerber only have pads and no traces can be allowed in the mask/ coverlay layer as this is what define the opening.
                'the path and the opening are defined by the pads on the outer layer

                strTraceCurrent_DCode_String = _
                Build_Soldermask_Coverlay_Traces_DCode_String(intCount_TraceDCodes, sngUnitsMultiplier)

                If _soldermask_CoverlayTracesDCodeArray(intCount_TraceDCodes).Layer = intFirstLayerNumber Then
                    ' Mask trace openings are routed by side the same way as pads: first layer to
                    ' the upper file, last layer to the lower file.
                    Soldermask_Layer_Upper_Output_StreamWriter.WriteLine(strTraceCurrent_DCode_String)
                ElseIf _soldermask_CoverlayTracesDCodeArray(intCount_TraceDCodes).Layer = intLastLayerNumber Then
                    Soldermask_Layer_Lower_Output_StreamWriter.WriteLine(strTraceCurrent_DCode_String)
                End If

            Next

            'close the soldermask files for this module
            Soldermask_Layer_Upper_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Soldermask_Layer_Upper_Output_StreamWriter.Close()
            Soldermask_Layer_Lower_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Soldermask_Layer_Lower_Output_StreamWriter.Close()

        End If

        ' Same structure as the soldermask branch, but with the coverlay filenames. It reads the
        ' same pad, hole and trace arrays, so the openings are identical and only the target files
        ' differ.
        If eCoatingType = eCOATING_TYPE.COVERLAY Then

            'Export the coverlay layers (upper and lower)
            'Export the holes and pads and coplanar grounds and ground connectors to the coverlay layers
            Dim strCoverlayUpperLayer As String = a_strDirectory & "\" & a_strCoverlayUpper_Filename & strFileExtension 'name and path of the gerber file for the upper coverlay layer
            Dim strCoverlayLowerLayer As String = a_strDirectory & "\" & a_strCoverlayLower_Filename & strFileExtension 'name and path of the gerber file for the lower coverlay layer
            Dim Coverlay_Layer_Upper_Output_StreamWriter As System.IO.StreamWriter = _
                New System.IO.StreamWriter(strCoverlayUpperLayer, False, System.Text.Encoding.ASCII)
            Dim Coverlay_Layer_Lower_Output_StreamWriter As System.IO.StreamWriter = _
                New System.IO.StreamWriter(strCoverlayLowerLayer, False, System.Text.Encoding.ASCII)

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Coverlay_Layer_Upper_Output_StreamWriter.WriteLine("%MOMM*%")
            Coverlay_Layer_Upper_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Coverlay_Layer_Upper_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Coverlay_Layer_Upper_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'insert the header into the file that specifies the units as mm and that there are 4 digits before the decimal and 4 after, as well as the code for strictly verbose mode
            Coverlay_Layer_Lower_Output_StreamWriter.WriteLine("%MOMM*%")
            Coverlay_Layer_Lower_Output_StreamWriter.WriteLine("%FSLAX44Y44*%")
            Coverlay_Layer_Lower_Output_StreamWriter.WriteLine("%OFA0B0*%")
            Coverlay_Layer_Lower_Output_StreamWriter.WriteLine("%SFA1.0B1.0*%")

            'Begin by copying all of the apertures that are needed for the pads into the layer.
            For intCount_DCodes As Integer = 0 To UBound(_apertures_DCode_Array) - 1
                'create and export the information to the gerber file for creating the apertures in gerber 274x
                strCurrent_DCode_String = Build_Aperture_DCode_String(intCount_DCodes, sngUnitsMultiplier)
                'the aperture definitions need to be inserted before everything else
                'the pads need these definitions, the traces do not they draw them real time
                Coverlay_Layer_Upper_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
                Coverlay_Layer_Lower_Output_StreamWriter.WriteLine(strCurrent_DCode_String)
            Next

            Dim strPadCurrent_DCode_String As String = String.Empty
            Dim strTraceCurrent_DCode_String As String = String.Empty

            'adding the soldermask and coverlay pads to the soldermask & coverlay layers
            For intCount_PadDCodes As Integer = 0 To UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) - 1
                'Block exports all of the vendor specified cutouts for the ground planes
                'inserts a gap between the coplanar grounds and the floater grounds
                'inserts a gap  between the coplanar grounds and other actieve constructs on the layer
                'because the DCodes will get re-used, the code to export the apertures for these pads which is a loop from zero to UBound_...
                'can only be placed before this loop, since it can not be contained in it, and can not be after it since it needs to be before the exports as well.
                'therefore all of the implementations of this for loop write the apertures definitions at the beginning of the layer output for that layer.
                strPadCurrent_DCode_String = _
                Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(intCount_PadDCodes, sngUnitsMultiplier)

                ' As in the soldermask branch, index hole openings go to both coverlay files and
                ' pads are routed by side.
                If _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).IsHole = True Then
                    Coverlay_Layer_Upper_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                    Coverlay_Layer_Lower_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).Layer = intFirstLayerNumber Then
                    Coverlay_Layer_Upper_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                ElseIf _soldermask_CoverlayPads_And_Holes_DCodeArray(intCount_PadDCodes).Layer = intLastLayerNumber Then
                    Coverlay_Layer_Lower_Output_StreamWriter.WriteLine(strPadCurrent_DCode_String)
                End If
            Next

            'as for pads, there will be no copy of soldermask/ coverlay traces on the drill layer
            For intCount_TraceDCodes As Integer = 0 To UBound(_soldermask_CoverlayTracesDCodeArray) - 1
                'Block exports all of the generated cutout traces for the ground planes
                'inserts a gap between the coplanar grounds and the floater grounds
                'inserts a gap  between the coplanar grounds and other actieve constructs on the layer
                'because the DCodes will get re-used, the code to export the apertures for these pads which is a loop from zero to UBound_...
                'can only be placed before this loop, since it can not be contained in it, and can not be after it since it needs to be before the exports as well.
                'therefore all of the implementations of this for loop write the apertures definitions at the beginning of the layer output for that layer.
                'on soldermask and coverlay layer only a copy of the traces generated is made and no traces will be generated. soldermasks/ coverlay properly formed into
                'a gerber only have pads and no traces can be allowed in the mask/ coverlay layer as this is what define the opening.
                'the path and the opening are defined by the pads on the outer layer

                strTraceCurrent_DCode_String = _
                Build_Soldermask_Coverlay_Traces_DCode_String(intCount_TraceDCodes, sngUnitsMultiplier)

                If _soldermask_CoverlayTracesDCodeArray(intCount_TraceDCodes).Layer = intFirstLayerNumber Then
                    Coverlay_Layer_Upper_Output_StreamWriter.WriteLine(strTraceCurrent_DCode_String)
                ElseIf _soldermask_CoverlayTracesDCodeArray(intCount_TraceDCodes).Layer = intLastLayerNumber Then
                    Coverlay_Layer_Lower_Output_StreamWriter.WriteLine(strTraceCurrent_DCode_String)
                End If

            Next

            'close the coverlay files for this module
            Coverlay_Layer_Upper_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Coverlay_Layer_Upper_Output_StreamWriter.Close()
            Coverlay_Layer_Lower_Output_StreamWriter.WriteLine(End_Of_Program_Marker)
            Coverlay_Layer_Lower_Output_StreamWriter.Close()

        End If

    End Sub

#End Region

#Region "Private Functions and Subs"

    ''' <summary>
    ''' Returns True only if an entry for this layer is marked NEGATIVE. A layer missing from
    ''' PlaneLayerPolarityList, or listed only as positive, is treated as positive. The result flips
    ''' the LP state of every plane, trace, pad and anti feature written on that layer.
    ''' </summary>
    Private Function IsPlaneNegative(ByVal intLayerNumber As Integer) As Boolean

        Dim blnPlaneIsNegitive As Boolean = False
        ' The loop stops at UBound - 1, so the last element of PlaneLayerPolarityList is never
        ' examined.
        For intCount As Integer = 0 To UBound(_CEngineRef.PlaneLayerPolarityList) - 1

            If _CEngineRef.PlaneLayerPolarityList(intCount).LayerNumber = intLayerNumber AndAlso _
                _CEngineRef.PlaneLayerPolarityList(intCount).Polarity = ePOLARITY.NEGATIVE Then
                blnPlaneIsNegitive = True
                Exit For
            End If

        Next

        IsPlaneNegative = blnPlaneIsNegitive

    End Function

    'create an aperture for each construct
    Private Sub Generate_Apertures_And_DCodes()
        'For each construct type in the CCoupon object in the CEngine class
        'Add it to the Aperture_DCode the TracePositions_DCode array, PadPositions_DCode and HolePositions_DCode
        'structures with the a unique DCode name an the parameters needed to draw the construct.
        'In the 1.3 versions of the project 1 module for each construct collected all of the lines for that construct and put a raw 2D arry
        'this tield the problem that no line could be drawn over the area already drawn by a line it was ovewriting the area at each level and
        'voids were left where positive polarity planes had enegative polarity traces drawn over it.
        Dim intDCodeCounter As Integer = INT_STARTING_DCODE
        'Constructs composed of traces and generating or using traces
        intDCodeCounter = Process_CouponOutline(intDCodeCounter)
        'Plane constructs simulated with pads
        intDCodeCounter = Process_Planes_As_FlashPads(intDCodeCounter)
        ' Apertures are registered in this call order, and the D-code counter is passed from each
        ' call to the next, so the order decides the numbers. Outline widths are registered first
        ' and get the lowest codes. A later construct whose size and shape were already registered
        ' takes the earlier code instead of a new one. Example: if the outline and a coupon trace
        ' are both round with width 0.005, the trace is drawn with the outline's D10.
        intDCodeCounter = Process_AntiPads(intDCodeCounter)
        intDCodeCounter = Process_AntiTraces(intDCodeCounter)
        intDCodeCounter = Process_Traces(intDCodeCounter)
        intDCodeCounter = Process_Text(intDCodeCounter)
        intDCodeCounter = Process_CrosshairLines(intDCodeCounter)
        intDCodeCounter = Process_SignalPads(intDCodeCounter)
        intDCodeCounter = Process_GroundPads(intDCodeCounter)
        intDCodeCounter = Process_GroundContactPads(intDCodeCounter)
        intDCodeCounter = Process_GroundContactTraces(intDCodeCounter)
        intDCodeCounter = Process_CoplanarGroundPads(intDCodeCounter)
        intDCodeCounter = Process_Holes(intDCodeCounter)
        intDCodeCounter = Process_ThievingPads(intDCodeCounter)
        ' The soldermask and coverlay passes run after all copper passes. Their enlarged sizes
        ' become new apertures unless they equal an aperture already registered, in which case the
        ' earlier code is reused. All files define the same full aperture list, so a shared code
        ' stands for the same shape in every file.
        intDCodeCounter = Process_Soldermask_Pads_And_Holes(intDCodeCounter)
        'Soldermaks without sufficient area has to be handle with care because there remains a choice
        'either remove the soldermask onthese small pads, or place a trace like pad onthis traces as an
        'aperture that is the size that the area is to be covered, in this subroutina aperture are made that are the size of
        'the pad and if there is retention then the annular ring is made larger by a specfic amount defined in the
        'soldermask/ coverlay screens that can be used as a pad size to test the aperture and a trace also be drawn using
        'the annular ring aperture and with this size being the width of the trace to ensure sufficient removal of the soldermask.
        intDCodeCounter = Process_Soldermask_PadsDrawnAsTraces(intDCodeCounter)

    End Sub

    'Create the units multiplying factor needed for the DCode strings for creating the apertures in the gerber files
    Private Function GetUnits_Multiplier() As Single

        ' Scales stored values into the millimetres declared by %MOMM*%. Aperture sizes and
        ' coordinates use the same factor, so they stay in the same units as each other.
        Dim sngMultiplicationFactor As Single

        ' A stored value of 0.5 becomes 0.5 × 25.4 = 12.7 in the files when the units are inches.
        If _CEngineRef.Units = CUnits.eUNITS.INCH Then
            sngMultiplicationFactor = 25.4F
        ElseIf _CEngineRef.Units = CUnits.eUNITS.MICRONS Then
            ' A stored value of 250 becomes 250 × 0.001 = 0.25 in the files when the units are
            ' microns.
            sngMultiplicationFactor = 0.001F
        ElseIf _CEngineRef.Units = CUnits.eUNITS.MILS Then
            '1 mil equals 0.0254 mm 
            sngMultiplicationFactor = 0.0254F
        ElseIf _CEngineRef.Units = CUnits.eUNITS.MM Then
            sngMultiplicationFactor = 1.0F

        End If

        ' If Units matches none of the four values, the factor keeps its default of 0. Every
        ' aperture size and coordinate is then written as zero.
        GetUnits_Multiplier = sngMultiplicationFactor

    End Function

#Region "Private Supporting Build Update Functions"

    Private Function Build_AntiTraces_DCode_String(ByRef a_antitracesDCodeIndex As Integer, _
                                                   ByVal sngMultiplicationFactor As Single, _
                                                   ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_Anti_DCode_String As New System.Text.StringBuilder(String.Empty)
        ' On a negative plane the roles of dark and clear are inverted, so an anti trace is dark
        ' there. On a positive plane and on signal layers it is clear and erases whatever was
        ' drawn earlier at that spot.
        If isPlaneLayer Then
            If PlaneIsNeg Then
                'negitive polarity is on
                sbCurrent_Anti_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
            Else
                'clear region
                sbCurrent_Anti_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
            End If
        Else
            'clear region
            sbCurrent_Anti_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
        End If

        ' G54 followed by the code selects the aperture. The aperture must be defined by an AD
        ' line earlier in the same file, which holds because every file writes all definitions
        ' right after its header.
        sbCurrent_Anti_DCode_String.Append("G54" & _antiTraceDCodeArray(a_antitracesDCodeIndex).DCode & "*" & ControlChars.NewLine)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        ' Coordinates use the same multiplier as aperture sizes, so both reach the file in
        ' millimetres.
        Dim sngStartX = _antiTraceDCodeArray(a_antitracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _antiTraceDCodeArray(a_antitracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _antiTraceDCodeArray(a_antitracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _antiTraceDCodeArray(a_antitracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        ' Formatting with "N", four decimals and a forced '.' separator, then removing the '.',
        ' gives the implied-decimal integer that the FS header declares. Example: a start X of
        ' 1.25 with the metric factor 25.4 gives 31.75. That is formatted as "31.7500" and written
        ' as 317500. Values are rounded to 0.0001 mm, the finest step the file can express.
        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        ' D02 moves to the start point without drawing. D01 then draws a straight line to the end
        ' point, with the selected aperture giving the stroke width.
        sbCurrent_Anti_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_Anti_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_AntiTraces_DCode_String = sbCurrent_Anti_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Ground contact traces are always dark, whatever the layer type. On a negative plane they are
    ''' the one drawn copper feature written dark rather than clear.
    ''' </summary>
    Private Function Build_GroundContactTraces_DCode_String(ByRef a_GCtracesDCodeIndex As Integer, _
                                              ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_GC_Trace_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        ' The LP polarity stays in force until the next LP command. Each Build_ function therefore
        ' writes its own LP before every object, so no object's polarity carries over to the next
        ' one in the file.
        sbCurrent_GC_Trace_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_GC_Trace_DCode_String.Append("G54" & _groundContactTraceDCodeArray(a_GCtracesDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_GC_Trace_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_GC_Trace_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_GroundContactTraces_DCode_String = sbCurrent_GC_Trace_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Coupon traces are dark on signal layers and positive planes. They are clear on negative
    ''' planes, which gives copper in the inverted image of a negative plane.
    ''' </summary>
    Private Function Build_Traces_DCode_String(ByRef a_tracesDCodeIndex As Integer, _
                                               ByVal sngMultiplicationFactor As Single, _
                                               ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_Trace_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _traceDCodeArray(a_tracesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _traceDCodeArray(a_tracesDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _traceDCodeArray(a_tracesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _traceDCodeArray(a_tracesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        If isPlaneLayer Then
            If PlaneIsNeg Then
                'clear region
                sbCurrent_Trace_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
            Else
                'dark region
                sbCurrent_Trace_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
            End If
        Else
            'set the flow shapes to be of positive polarity and that the formating will be in metric with an absolute value reference system
            sbCurrent_Trace_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        End If
        sbCurrent_Trace_DCode_String.Append("G54" & _traceDCodeArray(a_tracesDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_Trace_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_Trace_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_Traces_DCode_String = sbCurrent_Trace_DCode_String.ToString

    End Function

    Private Function Build_CouponOutline_DCode_String(ByRef a_outlineDCodeIndex As Integer, _
                                                      ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_Outline_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _couponOutlineDCodeArray(a_outlineDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _couponOutlineDCodeArray(a_outlineDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _couponOutlineDCodeArray(a_outlineDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _couponOutlineDCodeArray(a_outlineDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        sbCurrent_Outline_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_Outline_DCode_String.Append("G54" & _couponOutlineDCodeArray(a_outlineDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_Outline_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_Outline_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_CouponOutline_DCode_String = sbCurrent_Outline_DCode_String.ToString

    End Function

    Private Function Build_Planes_Trace_DCode_String(ByRef a_planesDCodeIndex As Integer, _
                                                     ByVal sngMultiplicationFactor As Single, _
                                                     ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_PlaneTrace_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _planes_Trace_DCodeArray(a_planesDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _planes_Trace_DCodeArray(a_planesDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _planes_Trace_DCodeArray(a_planesDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _planes_Trace_DCodeArray(a_planesDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        If PlaneIsNeg = False Then
            'set the traces outlining the plane shapes to be of positive polarity and that the formating will be in metric with an absolute value reference system
            sbCurrent_PlaneTrace_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        ElseIf PlaneIsNeg = True Then
            'set the traces outlining the plane shapes to be of negative polarity and that the formating will be in metric with an absolute value reference system
            sbCurrent_PlaneTrace_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
        End If
        sbCurrent_PlaneTrace_DCode_String.Append("G54" & _planes_Trace_DCodeArray(a_planesDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_PlaneTrace_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_PlaneTrace_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_Planes_Trace_DCode_String = sbCurrent_PlaneTrace_DCode_String.ToString

    End Function

    Private Function Build_Planes_Pads_DCode_String(ByRef a_PlanePadsDCodeIndex As Integer, _
                                                    ByVal sngMultiplicationFactor As Single, _
                                                    ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_PlanePad_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        ' A positive plane is flashed dark as copper. A negative plane is flashed clear, which
        ' marks the same copper area in the inverted image.
        If PlaneIsNeg = False Then
            sbCurrent_PlanePad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        ElseIf PlaneIsNeg = True Then
            sbCurrent_PlanePad_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
        End If
        sbCurrent_PlanePad_DCode_String.Append("G54" & _planes_Pads_DCodeArray(a_PlanePadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        ' D03 flashes the selected aperture once, centred on the position; no move is needed
        ' before it.
        sbCurrent_PlanePad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_Planes_Pads_DCode_String = sbCurrent_PlanePad_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Polarity comes from each stroke's own Polarity field, set from its string's TextDrawMode,
    ''' not from the layer type. This lets negative text be cut out of any copper or ident image.
    ''' </summary>
    Private Function Build_Text_DCode_String(ByRef a_TextDCodeIndex As Integer, _
                                                  ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_Text_DCode_String As New System.Text.StringBuilder(String.Empty)

        If _textDCodeArray(a_TextDCodeIndex).Polarity = ePOLARITY.POSITIVE Then
            'set the text strokes to be of positive polarity
            sbCurrent_Text_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        Else
            'set the text strokes to be of negative polarity
            sbCurrent_Text_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
        End If

        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _textDCodeArray(a_TextDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _textDCodeArray(a_TextDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _textDCodeArray(a_TextDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _textDCodeArray(a_TextDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        sbCurrent_Text_DCode_String.Append("G54" & _textDCodeArray(a_TextDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_Text_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_Text_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_Text_DCode_String = sbCurrent_Text_DCode_String.ToString

    End Function

    Private Function Build_Crosshair_DCode_String(ByRef a_CrosshairDCodeIndex As Integer, _
                                                  ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_Crosshair_DCode_String As New System.Text.StringBuilder(String.Empty)

        ' Polarity is decided from how layer 1 is classified, for both the upper and the lower
        ' ident file: LPD when layer 1 is a signal layer, LPC when it is a plane layer.
        If _CEngineRef.IsSignalLayer(1) Or _CEngineRef.IsMixedLayerProcessedAsSignal(1) Then
            sbCurrent_Crosshair_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        ElseIf _CEngineRef.IsPlaneLayer(1) Or _CEngineRef.IsMixedLayerProcessedAsPlane(1) Then
            sbCurrent_Crosshair_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
        End If

        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _crosshairDCodeArray(a_CrosshairDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _crosshairDCodeArray(a_CrosshairDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _crosshairDCodeArray(a_CrosshairDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _crosshairDCodeArray(a_CrosshairDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        sbCurrent_Crosshair_DCode_String.Append("G54" & _crosshairDCodeArray(a_CrosshairDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_Crosshair_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_Crosshair_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_Crosshair_DCode_String = sbCurrent_Crosshair_DCode_String.ToString

    End Function

    Private Function Build_AntiPads_DCode_String(ByRef a_antipadsDCodeIndex As Integer, _
                                                 ByVal sngMultiplicationFactor As Single, _
                                                 ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_AntiPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _antiPadsDCodeArray(a_antipadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _antiPadsDCodeArray(a_antipadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        ' The rule matches the anti traces: dark on a negative plane, where dark marks removed
        ' copper. Everywhere else the anti pad is clear and erases the earlier features beneath
        ' it.
        If isPlaneLayer Then
            If PlaneIsNeg Then
                'dark polarity in areas that are negitive
                sbCurrent_AntiPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
            Else
                'clear polarity in areas that are positive
                sbCurrent_AntiPad_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
            End If
        Else
            'clear polarity in areas that are not planes
            sbCurrent_AntiPad_DCode_String.Append("%LPC*%" & ControlChars.NewLine)

        End If
        sbCurrent_AntiPad_DCode_String.Append("G54" & _antiPadsDCodeArray(a_antipadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_AntiPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_AntiPads_DCode_String = sbCurrent_AntiPad_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Mask openings are always dark. In a mask file the drawn shapes are the openings, so polarity
    ''' never flips here.
    ''' </summary>
    Private Function Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String(ByRef a_soldermaskDCodeIndex As Integer, _
                                                                           ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_SoldermaskPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        'make the shape positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_SoldermaskPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_SoldermaskPad_DCode_String.Append("G54" & _soldermask_CoverlayPads_And_Holes_DCodeArray(a_soldermaskDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_SoldermaskPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_Soldermask_Coverlay_Pads_And_Holes_DCode_String = sbCurrent_SoldermaskPad_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Mask traces use the widened apertures from Process_Soldermask_PadsDrawnAsTraces and are
    ''' always dark, like the pad openings.
    ''' </summary>
    Private Function Build_Soldermask_Coverlay_Traces_DCode_String(ByRef a_soldermaskDCodeIndex As Integer, _
                                                                   ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_SoldermaskTrace_DCode_String As New System.Text.StringBuilder(String.Empty)
        'call a function to set the parameters for the number format used for the different strings being exported
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngStartX = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).StartPosition.X * sngMultiplicationFactor
        Dim sngStartY = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).StartPosition.Y * sngMultiplicationFactor
        Dim sngEndX = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).EndPosition.X * sngMultiplicationFactor
        Dim sngEndY = _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).EndPosition.Y * sngMultiplicationFactor

        Dim strStartX = Replace(sngStartX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strStartY = Replace(sngStartY.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndX = Replace(sngEndX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strEndY = Replace(sngEndY.ToString("N", nfStringFormatInfo), ".", "")

        'set the flow shapes to be of positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_SoldermaskTrace_DCode_String.Append("%LPD*%" & ControlChars.NewLine)

        sbCurrent_SoldermaskTrace_DCode_String.Append("G54" & _soldermask_CoverlayTracesDCodeArray(a_soldermaskDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_SoldermaskTrace_DCode_String.Append("X" & strStartX & "Y" & strStartY & "D02*" & ControlChars.NewLine)
        sbCurrent_SoldermaskTrace_DCode_String.Append("X" & strEndX & "Y" & strEndY & "D01*")

        Build_Soldermask_Coverlay_Traces_DCode_String = sbCurrent_SoldermaskTrace_DCode_String.ToString

    End Function

    Private Function Build_GroundContactPads_DCode_String(ByRef a_GroundContactDCodeIndex As Integer, _
                                                         ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_GroundContactPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _groundContactPadDCodeArray(a_GroundContactDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _groundContactPadDCodeArray(a_GroundContactDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        'make the shape positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_GroundContactPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_GroundContactPad_DCode_String.Append("G54" & _groundContactPadDCodeArray(a_GroundContactDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_GroundContactPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_GroundContactPads_DCode_String = sbCurrent_GroundContactPad_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Signal pads follow the same polarity rule as coupon traces: clear on a negative plane, dark
    ''' everywhere else.
    ''' </summary>
    Private Function Build_SignalPads_DCode_String(ByRef a_signalpadsDCodeIndex As Integer, _
                                                   ByVal sngMultiplicationFactor As Single, _
                                                   ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_SignalPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _signalPadsDCodeArray(a_signalpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _signalPadsDCodeArray(a_signalpadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        If isPlaneLayer Then
            If PlaneIsNeg Then
                'clear polarity in areas that are negitive
                sbCurrent_SignalPad_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
            Else
                'dark polarity in areas that are positive
                sbCurrent_SignalPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
            End If
        Else
            sbCurrent_SignalPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        End If
        sbCurrent_SignalPad_DCode_String.Append("G54" & _signalPadsDCodeArray(a_signalpadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_SignalPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_SignalPads_DCode_String = sbCurrent_SignalPad_DCode_String.ToString

    End Function

    Private Function Build_GroundPads_DCode_String(ByRef a_groundpadsDCodeIndex As Integer, _
                                                   ByVal sngMultiplicationFactor As Single, _
                                                   ByVal isPlaneLayer As Boolean, ByVal PlaneIsNeg As Boolean) As String

        Dim sbCurrent_GroundPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _groundPadsDCodeArray(a_groundpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _groundPadsDCodeArray(a_groundpadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        If isPlaneLayer Then
            If PlaneIsNeg Then
                'clear polarity in areas that are negitive
                sbCurrent_GroundPad_DCode_String.Append("%LPC*%" & ControlChars.NewLine)
            Else
                'dark polarity in areas that are positive
                sbCurrent_GroundPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
            End If
        Else
            sbCurrent_GroundPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        End If
        sbCurrent_GroundPad_DCode_String.Append("G54" & _groundPadsDCodeArray(a_groundpadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_GroundPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_GroundPads_DCode_String = sbCurrent_GroundPad_DCode_String.ToString

    End Function

    Private Function Build_CoplanarGroundPads_DCode_String(ByRef a_CoplanarGroundpadsDCodeIndex As Integer, _
                                                           ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_CoplanarGroundPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _coplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _coplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        'make the shape positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_CoplanarGroundPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_CoplanarGroundPad_DCode_String.Append("G54" & _coplanargroundPadsDCodeArray(a_CoplanarGroundpadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_CoplanarGroundPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_CoplanarGroundPads_DCode_String = sbCurrent_CoplanarGroundPad_DCode_String.ToString

    End Function

    Private Function Build_ThievingPads_DCode_String(ByRef a_thievingpadsDCodeIndex As Integer, _
                                                   ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_ThievingPad_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        'make the shape positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_ThievingPad_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_ThievingPad_DCode_String.Append("G54" & _thievingPadsDCodeArray(a_thievingpadsDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_ThievingPad_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_ThievingPads_DCode_String = sbCurrent_ThievingPad_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Each hole is one dark flash of its hole-sized aperture.
    ''' </summary>
    Private Function Build_Holes_DCode_String(ByRef a_holesDCodeIndex As Integer, _
                                              ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_Hole_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        Dim sngPosX = _holesDCodeArray(a_holesDCodeIndex).Position.X * sngMultiplicationFactor
        Dim sngPosY = _holesDCodeArray(a_holesDCodeIndex).Position.Y * sngMultiplicationFactor
        Dim strPosX = Replace(sngPosX.ToString("N", nfStringFormatInfo), ".", "")
        Dim strPosY = Replace(sngPosY.ToString("N", nfStringFormatInfo), ".", "")

        'make the shape positive polarity and that the formating will be in metric with an absolute value reference system
        sbCurrent_Hole_DCode_String.Append("%LPD*%" & ControlChars.NewLine)
        sbCurrent_Hole_DCode_String.Append("G54" & _holesDCodeArray(a_holesDCodeIndex).DCode & "*" & ControlChars.NewLine)
        sbCurrent_Hole_DCode_String.Append("X" & strPosX & "Y" & strPosY & "D03*")

        Build_Holes_DCode_String = sbCurrent_Hole_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Builds one AD definition line from the aperture at the given index. Example: a round entry
    ''' D10 of width 0.01 with the metric factor gives %ADD10C,0.2540*%. A rectangle D12 of 60 by 80
    ''' with the mils factor 0.0254 gives %ADD12R,1.5240X2.0320*%. Unlike coordinates, sizes keep
    ''' their decimal point, because aperture parameters are written as plain decimals.
    ''' </summary>
    Private Function Build_Aperture_DCode_String(ByRef a_apertureIndex As Integer, _
                                                  ByVal sngMultiplicationFactor As Single) As String

        Dim sbCurrent_Aperture_DCode_String As New System.Text.StringBuilder(String.Empty)

        Dim strCircleOrRectangle As String = String.Empty

        'Based on the shape of the Aperture select either the code to make the aperture a rectangle or square
        '(as they are both in the Aperture terms a rectangle) or circle' based on a case statement that selects the shape of the aperture
        'for these I/O files since all traces are composed of shapes all of them are defined as round, all of the apertures and pads are squares
        'or rectangles or circles depending on their pad shape and all box shapes that contain these items will be squares or rectangles
        If _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.ROUND Then
            strCircleOrRectangle = "C"

        ElseIf _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.RECTANGLE Then
            strCircleOrRectangle = "R"

        ElseIf _apertures_DCode_Array(a_apertureIndex).Shape = eGERBER_APERTURE_SHAPE.SQUARE Then
            ' A square is a rectangle with equal sides, so it uses the R template, and both its
            ' Width and Height are written.
            strCircleOrRectangle = "R"

        End If

        sbCurrent_Aperture_DCode_String.Append("%")

        'create the Aperture that is to be used for drawing the features on the gerber file for this layer and module file selected
        sbCurrent_Aperture_DCode_String.Append("AD" & _apertures_DCode_Array(a_apertureIndex).DCode & strCircleOrRectangle)

        'create a temp SizeF structure to hold the apertures wdith and height multiplied by the multiplication factor to convert it
        'to the output units
        Dim sizeAperture As New SizeF(_apertures_DCode_Array(a_apertureIndex).ApertureSize.Width * sngMultiplicationFactor, _
                                  _apertures_DCode_Array(a_apertureIndex).ApertureSize.Height * sngMultiplicationFactor)

        'call a function to set the parameters for the number format used for the different strings being exported as well as the separator
        Dim nfStringFormatInfo As NumberFormatInfo = GetNumberFormat()
        'test if the Aperture is round or a rectangle based on the variable above that stores what type of shape this should be.
        'depending on this the aperture command is completed appropriately, a round is completely defined by only the overall diameter a 
        'square or rectngle is defined by both the X and Y lengths of the square or rectangle
        If strCircleOrRectangle = "R" Then
            sbCurrent_Aperture_DCode_String.Append("," & sizeAperture.Width.ToString("N", nfStringFormatInfo) & _
            "X" & sizeAperture.Height.ToString("N", nfStringFormatInfo))
        ElseIf strCircleOrRectangle = "C" Then
            ' A circle is defined by its diameter alone, so Height is never written for round
            ' apertures.
            sbCurrent_Aperture_DCode_String.Append("," & sizeAperture.Width.ToString("N", nfStringFormatInfo))
        End If

        'next add the characters to the row that define the end of the string so that it is in the correct format to be entered into the gerber file
        sbCurrent_Aperture_DCode_String.Append("*")
        ' Every extended command ends with '*' and is enclosed in '%' marks.
        sbCurrent_Aperture_DCode_String.Append("%")

        Build_Aperture_DCode_String = sbCurrent_Aperture_DCode_String.ToString

    End Function

    ''' <summary>
    ''' Every size and coordinate goes through this format, so the decimal separator in the files
    ''' does not depend on the machine's regional settings.
    ''' </summary>
    Private Shared Function GetNumberFormat() As NumberFormatInfo
        'when converting the numbers for the apertures and coordinates the decimal separator must always be a period,
        'whatever culture the computer is set to, otherwise the apertures will either flash or draw incorrectly.
        'This procedure copies the installed number format and forces the decimal separator and the number of decimal digits.
        Dim nfStringFormatInfo As NumberFormatInfo

        ' The installed culture's NumberFormat is read-only, so setting its properties would
        ' throw. Cloning gives a copy whose separator and digit count can be changed without
        ' touching the shared culture.
        nfStringFormatInfo = CType(CultureInfo.InstalledUICulture.NumberFormat.Clone, NumberFormatInfo)

        nfStringFormatInfo.NumberDecimalSeparator = "."
        ' Four decimal digits matches the four decimal places declared in %FSLAX44Y44*%. Changing
        ' one without the other shifts every coordinate in every file by a power of ten.
        nfStringFormatInfo.NumberDecimalDigits = 4
        nfStringFormatInfo.NumberGroupSeparator = ""

        GetNumberFormat = nfStringFormatInfo

        Return nfStringFormatInfo

    End Function

#End Region

#Region "Private Processing Functions"

    ''' <summary>
    ''' Registers each anti pad's size and shape as an aperture, reusing an existing one when it
    ''' matches, then records the code, centre and layer for flashing. Anti pads use their pad size
    ''' unchanged.
    ''' </summary>
    Private Function Process_AntiPads(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the antipads and the list name
        Dim List_AntiPads As List(Of CCouponPad_Antipad) = _CEngineRef.AntiPadList

        'add the antipads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the AntiPads_DCodeArray allowing it to be flashed. At the end it must also be flashed.  This ensures that the antipads are into
        'the gerber generated for the antipad in gerber 274x form.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_AntiPads.Count - 1
            ' Width and height are matched as given, so rotated rectangles differ. For example,
            ' 0.02 by 0.04 and 0.04 by 0.02 become two separate apertures.
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_AntiPads.Item(intCount).PadSize, List_AntiPads.Item(intCount).PadShape)

            ' -1 means no aperture of this size and shape exists yet. The definition is written
            ' into the spare slot at UBound and the array is then grown by one, so the code
            ' a_intDCode now belongs to this aperture. The same code must be given to the pad
            ' entry below before the counter advances.
            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_AntiPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_AntiPads.Item(intCount).PadSize.Height
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_AntiPads.Item(intCount).PadShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _antiPadsDCodeArray(UBound(_antiPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                ' The counter advances only when a new aperture was created. A pad that reuses an
                ' existing aperture takes that aperture's code and leaves the counter as it is.
                ' The value returned at the end is the next free code for the following Process_
                ' call.
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _antiPadsDCodeArray(UBound(_antiPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the antipad DCode array
            _antiPadsDCodeArray(UBound(_antiPadsDCodeArray)).Position = List_AntiPads.Item(intCount).PadCenterPoint
            ' The export compares this layer number with each stackup layer's number. An anti pad
            ' whose layer is not in the stackup is never written.
            _antiPadsDCodeArray(UBound(_antiPadsDCodeArray)).Layer = List_AntiPads.Item(intCount).PadLayer

            'make an additional entry in the antipad array
            ReDim Preserve _antiPadsDCodeArray(UBound(_antiPadsDCodeArray) + 1)

        Next

        Process_AntiPads = a_intDCode

    End Function

    ''' <summary>
    ''' Same pattern as Process_AntiPads, for coplanar ground pads in the copper files. Their
    ''' enlarged mask openings are added separately in Process_Soldermask_Pads_And_Holes.
    ''' </summary>
    Private Function Process_CoplanarGroundPads(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the antipads and the list name
        Dim List_CoplanarGroundPads As List(Of CCouponPad_CoplanarGround) = _CEngineRef.CoplanarGroundPadList

        'add the coplanar ground pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the CoplanarGroundPads_DCodeArray allowing it to be flashed.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_CoplanarGroundPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_CoplanarGroundPads.Item(intCount).PadSize, List_CoplanarGroundPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_CoplanarGroundPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_CoplanarGroundPads.Item(intCount).PadSize.Height
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_CoplanarGroundPads.Item(intCount).PadShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then

                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _coplanargroundPadsDCodeArray(UBound(_coplanargroundPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _coplanargroundPadsDCodeArray(UBound(_coplanargroundPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the coplanar ground pad DCode array
            _coplanargroundPadsDCodeArray(UBound(_coplanargroundPadsDCodeArray)).Position = List_CoplanarGroundPads.Item(intCount).PadCenterPoint
            _coplanargroundPadsDCodeArray(UBound(_coplanargroundPadsDCodeArray)).Layer = List_CoplanarGroundPads.Item(intCount).PadLayer

            'make an additional entry in the coplanar ground pad array
            ReDim Preserve _coplanargroundPadsDCodeArray(UBound(_coplanargroundPadsDCodeArray) + 1)

        Next

        Process_CoplanarGroundPads = a_intDCode

    End Function

    ''' <summary>
    ''' Builds the mask openings from four pad lists and the index holes, each enlarged by
    ''' Soldermask_Pad_Oversize. The same pads were already registered at their copper size by the
    ''' earlier Process_ calls, so the enlarged size usually becomes a separate aperture.
    ''' </summary>
    Private Function Process_Soldermask_Pads_And_Holes(ByVal a_intDCode As Integer) As Integer

        ' this function needs to create a copy of all of the Signal Pads, Ground Pads, all of the coplanar grounds pads on all of the layers for each of the
        ' different pad shapes supported.  We will need a way to dynamically dimension and redimension the Pad coordinate array and keep track of the
        ' vertices fo the pads teo be output so that during the final pass they can be output to the correct location.  This will be in a module that does not test to see what
        ' layer it is on but outputs the same thing on all layers, but needs the oversize, undersize offset of positive or negative offset to be added to the shape.
        'Begin by setting up the shapes that will be needed for drawing the pads by drawing the same kind of square (undersize) as the negative draw to fill in (overdraw) the traces to the extent defined
        'and pool the shape IDS, DCodes and locations with DCodes to put the proper ones in place for the DCode, Layer associaion and X,Y location for export later
        'in the aperture filing of the file for the top.. bottom layers and for the maska nd cover layers with the same coordinates and DCodes as the top, bottom and mask layers
        'then repeat the last step to export the final shapes once they have been processed

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_SignalPads As List(Of CCouponPad_Signal) = _CEngineRef.SignalPadList

        'add the signal pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the SignalPads_DCodeArray allowing it to be flashed. Also keep track of where flashing needs to go by setting the X and Y coordinates.
        'Also bump the number of position in the SIgnalPad_DCodeArray by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_SignalPads.Count - 1
            ' The oversize is added once to the whole width and once to the whole height, so each
            ' edge moves out by half of it. Example: a 60 by 60 pad with an oversize of 4 gets a
            ' 64 by 64 opening, 2 larger on every side.
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_SignalPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, _
                                          List_SignalPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), _
                                          List_SignalPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_SignalPads.Item(intCount).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_SignalPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_SignalPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the soldermask DCode array
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = List_SignalPads.Item(intCount).PadCenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = List_SignalPads.Item(intCount).PadLayer

            'make an additional entry in the soldermask array
            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)

        Next

        'Then Repeat for each Ground Pad that also is of the same smallest pad_aperture_Dcode_size and shape as the signal pads
        'but needs a separate loop because signal pads and ground pads are different Constructs

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_GroundPads As List(Of CCouponPad_Ground) = _CEngineRef.GroundPadList
        blnNewShapeNeedsAdded = False

        For intCount = 0 To List_GroundPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_GroundPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, _
                                          List_GroundPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), _
                                          List_GroundPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundPads.Item(intCount).PadShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the soldermask DCode array
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = List_GroundPads.Item(intCount).PadCenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = List_GroundPads.Item(intCount).PadLayer

            'make an additional entry in the soldermask array
            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)

        Next

        'Repeat for each CoPlanar Pad that also is of the same smallest pad_aperture_Dcode_size and shape as the other pads.
        'but needs a separate loop because coplanar pads and ground pads and signal pads are all different Construct types

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_CoplanarGroundPads As List(Of CCouponPad_CoplanarGround) = _CEngineRef.CoplanarGroundPadList
        blnNewShapeNeedsAdded = False

        For intCount = 0 To List_CoplanarGroundPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_CoplanarGroundPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, _
                                          List_CoplanarGroundPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), _
                                          List_CoplanarGroundPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_CoplanarGroundPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_CoplanarGroundPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_CoplanarGroundPads.Item(intCount).PadShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the soldermask DCode array
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = List_CoplanarGroundPads.Item(intCount).PadCenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = List_CoplanarGroundPads.Item(intCount).PadLayer

            'make an additional entry in the soldermask array
            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)

        Next

        'Repeat for each GroundContact Pad that also is of the same smallest pad_aperture_Dcode_size and shape as the other pads.
        'but needs a separate loop because coplanar pads and ground pads and signal pads are all different Construct types

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_GroundContactPads As List(Of CCouponGroundContactPad) = _CEngineRef.GroundContactPadList
        blnNewShapeNeedsAdded = False

        For intCount = 0 To List_GroundContactPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_GroundContactPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize, _
                                                          List_GroundContactPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize), _
                                                          List_GroundContactPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundContactPads.Item(intCount).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundContactPads.Item(intCount).PadSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundContactPads.Item(intCount).PadSize.Height + _CEngineRef.Soldermask_Pad_Oversize

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the soldermask DCode array
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = List_GroundContactPads.Item(intCount).CenterPoint
            _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = List_GroundContactPads.Item(intCount).Layer

            'make an additional entry in the soldermask array
            ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)

        Next

        'Then Repeat for all of the Holes This handles the different shapes orientations etc 

        Dim List_Holes As List(Of CCouponHole) = _CEngineRef.HoleList
        blnNewShapeNeedsAdded = False

        For intCount = 0 To List_Holes.Count - 1

            'only the index holes get an opening in the soldermask/ coverlay
            If List_Holes(intCount).HoleType = eHOLE_TYPE.ATLAS_INDEX_HOLE Then
                ' The hole size gets the same oversize as the pads. For example, a 40 hole with an
                ' oversize of 4 gets a 44 opening.
                intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_Holes.Item(intCount).HoleSize.Width + _CEngineRef.Soldermask_Pad_Oversize, _
                                          List_Holes.Item(intCount).HoleSize.Height + _CEngineRef.Soldermask_Pad_Oversize), _
                                          List_Holes.Item(intCount).HoleShape)

                If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                    'if the traces are not already in the project add the tracesthat are to be added to the new array position
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_Holes(intCount).HoleSize.Width + _CEngineRef.Soldermask_Pad_Oversize
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_Holes(intCount).HoleSize.Height + _CEngineRef.Soldermask_Pad_Oversize
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_Holes(intCount).HoleShape

                    'make an additional position in the aperture array
                    ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                    blnNewShapeNeedsAdded = True

                ElseIf intPad_dcode > -1 Then
                    'if the traces have already been added set blnNewShapeNeedsAdded to false
                    blnNewShapeNeedsAdded = False
                End If

                If blnNewShapeNeedsAdded = True Then
                    'if the traces are not already in the project add the tracesthat are to be added to the new array position
                    _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                    a_intDCode = a_intDCode + 1
                ElseIf blnNewShapeNeedsAdded = False Then
                    'if the traces have already been added set blnNewShapeNeedsAdded to false
                    _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
                End If

                'add the position and the layer number to the soldermask DCode array
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Position = List_Holes.Item(intCount).HoleCenterPoint
                ' Only the start layer is stored for a hole. The export sends IsHole entries to
                ' both mask files, so this value does not decide which side gets the opening.
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).Layer = List_Holes.Item(intCount).StartLayer

                'this helps the export function determine if the parameters it will be working with will be a pad or a hole
                _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray)).IsHole = True

                'make an additional entry in the soldermask array
                ReDim Preserve _soldermask_CoverlayPads_And_Holes_DCodeArray(UBound(_soldermask_CoverlayPads_And_Holes_DCodeArray) + 1)

            End If

        Next

        Process_Soldermask_Pads_And_Holes = a_intDCode

    End Function

    ''' <summary>
    ''' Ground contact traces are the only traces that get mask openings. Each is widened by
    ''' Soldermask_Pad_Oversize and drawn along the same path as its copper trace.
    ''' </summary>
    Private Function Process_Soldermask_PadsDrawnAsTraces(ByVal a_intDCode As Integer) As Integer

        'from here on the bare minimum diameter of the apertures is what the minimum oversize would be over the size of the smallest pad.
        'pads that are drawn as traces needs to be added to the aperture list as it is not yet there.

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_GroundContactTraces As List(Of CCouponGroundContactTrace) = _CEngineRef.SPP_GroundContactTraceList

        'add the groundContact Traces as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the soldermask traces DCode array allowing it to be drawn. Also keep track of where drawing needs to go by setting the start and end points.
        'Also bump the number of position in the soldermask traces DCode array by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intTrace_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_GroundContactTraces.Count - 1
            ' Trace width plus oversize is used for both width and height, so a round pen gives a
            ' circle and a square pen a square. Example: a width of 10 with an oversize of 4 gives
            ' a 14 aperture.
            intTrace_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_GroundContactTraces.Item(intCount).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize, _
                                          List_GroundContactTraces.Item(intCount).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize), _
                                          List_GroundContactTraces.Item(intCount).TracePenShape)

            If intTrace_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundContactTraces.Item(intCount).TracePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundContactTraces.Item(intCount).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundContactTraces.Item(intCount).TraceWidth + _CEngineRef.Soldermask_Pad_Oversize

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intTrace_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).DCode = _apertures_DCode_Array(intTrace_dcode).DCode
            End If

            'add the start and end points and the layer number to the TraceDCode array
            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).StartPosition = List_GroundContactTraces.Item(intCount).StartPoint
            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).EndPosition = List_GroundContactTraces.Item(intCount).EndPoint
            _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray)).Layer = List_GroundContactTraces.Item(intCount).Layer

            'make an additional entry in the soldermask traces array
            ReDim Preserve _soldermask_CoverlayTracesDCodeArray(UBound(_soldermask_CoverlayTracesDCodeArray) + 1)

        Next

        Process_Soldermask_PadsDrawnAsTraces = a_intDCode

    End Function

    ''' <summary>
    ''' Registers signal pads at their copper size. When _blnSuppressRedundantInnerLayerPads is set,
    ''' pads that IsRedundantSignalPad reports are left out of _signalPadsDCodeArray and are flashed
    ''' on no layer.
    ''' </summary>
    Private Function Process_SignalPads(ByVal a_intDCode As Integer) As Integer

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_SignalPads As List(Of CCouponPad_Signal) = _CEngineRef.SignalPadList

        'add the signal pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the SignalPads_DCodeArray allowing it to be flashed. Also keep track of where flashing needs to go by setting the X and Y coordinates.
        'Also bump the number of position in the SIgnalPad_DCodeArray by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_SignalPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_SignalPads.Item(intCount).PadSize, _
                                                            List_SignalPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then

                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_SignalPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_SignalPads.Item(intCount).PadSize.Height
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_SignalPads.Item(intCount).PadShape
                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            ' The aperture for this pad's size and shape was registered above, before the
            ' redundancy test. Its definition is therefore written, and its D-code used up, whether
            ' or not the pad itself is then skipped.
            If _blnSuppressRedundantInnerLayerPads Then
                'if pad is not an anti padded pad and is on an inner layer draw it, if it is an anti padded pad and on an inner layer dont draw it.
                If IsRedundantSignalPad(intCount) = False Then
                    'if the traces are not already in the project add the tracesthat are to be added to the new array position
                    If blnNewShapeNeedsAdded = True Then
                        _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                        a_intDCode = a_intDCode + 1
                    ElseIf blnNewShapeNeedsAdded = False Then
                        'if the traces have already been added set blnNewShapeNeedsAdded to false
                        _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
                    End If
                    'Add the X and Y coordinates to the SignalPads_DCodeArray
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Position = List_SignalPads.Item(intCount).PadCenterPoint
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Layer = List_SignalPads.Item(intCount).PadLayer
                    'make an additional entry in the signal pad array
                    ReDim Preserve _signalPadsDCodeArray(UBound(_signalPadsDCodeArray) + 1)
                ElseIf blnNewShapeNeedsAdded = True Then
                    a_intDCode = a_intDCode + 1
                End If
            Else
                If blnNewShapeNeedsAdded = True Then
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                    a_intDCode = a_intDCode + 1
                ElseIf blnNewShapeNeedsAdded = False Then
                    'if the traces have already been added set blnNewShapeNeedsAdded to false
                    _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
                End If
                'Add the X and Y coordinates to the SignalPads_DCodeArray
                _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Position = List_SignalPads.Item(intCount).PadCenterPoint
                _signalPadsDCodeArray(UBound(_signalPadsDCodeArray)).Layer = List_SignalPads.Item(intCount).PadLayer
                'make an additional entry in the signal pad array
                ReDim Preserve _signalPadsDCodeArray(UBound(_signalPadsDCodeArray) + 1)

            End If


        Next

        Process_SignalPads = a_intDCode

    End Function

    ''' <summary>
    ''' A signal pad counts as redundant only when all of these hold. Its StructureID is 0 or at
    ''' most -1000. Its layer lies strictly between the top and bottom layer numbers. That layer is
    ''' a plane, or a mixed layer processed as a plane. Example: in a stackup numbered 1 to 6, a pad
    ''' with StructureID 0 on plane layer 3 is redundant. The same pad on layer 1 or 6, or on a
    ''' signal layer 3, is kept. intIndex indexes SignalPadList, the same list Process_SignalPads
    ''' loops over, so both use the same index for the same pad.
    ''' </summary>
    Private Function IsRedundantSignalPad(ByVal intIndex As Integer) As Boolean

        Dim blnRedundantPad As Boolean = False
        ' Top and bottom come from the first and last entries of LayersList, not from
        ' FirstLayerNumber and LastLayerNumber. This test therefore expects LayersList to be
        ' ordered from the top layer to the bottom layer.
        Dim intTopLayer As Integer = _CEngineRef.StackupRef.LayersList.Item(0).LayerNumber
        Dim intBottomLayer As Integer = _CEngineRef.StackupRef.LayersList.Item(_CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        'an anti padded signal pad on an inner plane layer is redundant
        If (_CEngineRef.SignalPadList(intIndex).StructureID = 0 Or _CEngineRef.SignalPadList(intIndex).StructureID <= -1000) And _
            _CEngineRef.SignalPadList(intIndex).PadLayer > intTopLayer And _
            _CEngineRef.SignalPadList(intIndex).PadLayer < intBottomLayer And _
            (_CEngineRef.IsPlaneLayer(_CEngineRef.SignalPadList(intIndex).PadLayer) Or _
             _CEngineRef.IsMixedLayerProcessedAsPlane(_CEngineRef.SignalPadList(intIndex).PadLayer)) Then
            blnRedundantPad = True
        End If

        Return blnRedundantPad

    End Function

    ''' <summary>
    ''' Registers ground pads at their copper size. Unlike signal pads, ground pads have no
    ''' suppression test, so every one is flashed.
    ''' </summary>
    Private Function Process_GroundPads(ByVal a_intDCode As Integer) As Integer

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_GroundPads As List(Of CCouponPad_Ground) = _CEngineRef.GroundPadList

        'add the ground pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the GroundPads_DCodeArray allowing it to be flashed. Also keep track of where flashing needs to go by setting the X and Y coordinates.
        'Also bump the number of position in the GroundPad_DCodeArray by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_GroundPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_GroundPads.Item(intCount).PadSize, _
                                                            List_GroundPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundPads.Item(intCount).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundPads.Item(intCount).PadSize.Height
                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                _groundPadsDCodeArray(UBound(_groundPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _groundPadsDCodeArray(UBound(_groundPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'Add the X and Y coordinates to the GroundPads_DCodeArray
            _groundPadsDCodeArray(UBound(_groundPadsDCodeArray)).Position = List_GroundPads.Item(intCount).PadCenterPoint
            _groundPadsDCodeArray(UBound(_groundPadsDCodeArray)).Layer = List_GroundPads.Item(intCount).PadLayer

            'make an additional entry in the ground pad array
            ReDim Preserve _groundPadsDCodeArray(UBound(_groundPadsDCodeArray) + 1)

        Next

        Process_GroundPads = a_intDCode

    End Function

    ''' <summary>
    ''' Registers ground contact pads at their copper size. Their enlarged mask openings are
    ''' registered separately in Process_Soldermask_Pads_And_Holes.
    ''' </summary>
    Private Function Process_GroundContactPads(ByVal a_intDCode As Integer) As Integer

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_GroundContactPads As List(Of CCouponGroundContactPad) = _CEngineRef.GroundContactPadList

        'add the ground contact pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the GroundContactPads_DCodeArray allowing it to be flashed. Also keep track of where flashing needs to go by setting the X and Y coordinates.
        'Also bump the number of position in the GroundContactPad_DCodeArray by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_GroundContactPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_GroundContactPads.Item(intCount).PadSize, _
                                                            List_GroundContactPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundContactPads.Item(intCount).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundContactPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundContactPads.Item(intCount).PadSize.Height
                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                _groundContactPadDCodeArray(UBound(_groundContactPadDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _groundContactPadDCodeArray(UBound(_groundContactPadDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'Add the X and Y coordinates to the GroundContactPads_DCodeArray
            _groundContactPadDCodeArray(UBound(_groundContactPadDCodeArray)).Position = List_GroundContactPads.Item(intCount).CenterPoint
            _groundContactPadDCodeArray(UBound(_groundContactPadDCodeArray)).Layer = List_GroundContactPads.Item(intCount).Layer

            'make an additional entry in the ground contact pad array
            ReDim Preserve _groundContactPadDCodeArray(UBound(_groundContactPadDCodeArray) + 1)

        Next

        Process_GroundContactPads = a_intDCode

    End Function

    ''' <summary>
    ''' Registers holes at their hole size for the drill file and records each hole's start and end
    ''' layer with its centre.
    ''' </summary>
    Private Function Process_Holes(ByVal a_intDCode As Integer) As Integer

        'create a list that is equvalent to the  .PadList in the ground position of the structure of the SPP CCoupon classes
        Dim List_Holes As List(Of CCouponHole) = _CEngineRef.HoleList

        'add the holes as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the HolesDCodeArray allowing it to be flashed. Also keep track of where flashing needs to go by setting the X and Y coordinates.
        'Also bump the number of position in the HolesDCodeArray by 1 so that the next set of coordinates can be stored

        'Use this variable to keep track of whether or not to create and add the DCode and Aperture information to the DCode array

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_Holes.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_Holes.Item(intCount).HoleSize, _
                                                            List_Holes.Item(intCount).HoleShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_Holes.Item(intCount).HoleShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_Holes.Item(intCount).HoleSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_Holes.Item(intCount).HoleSize.Height
                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                _holesDCodeArray(UBound(_holesDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _holesDCodeArray(UBound(_holesDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'Add the X and Y coordinates to the holes_DCodeArray
            _holesDCodeArray(UBound(_holesDCodeArray)).Position = List_Holes.Item(intCount).HoleCenterPoint
            _holesDCodeArray(UBound(_holesDCodeArray)).Layer_Start = List_Holes.Item(intCount).StartLayer
            _holesDCodeArray(UBound(_holesDCodeArray)).Layer_End = List_Holes.Item(intCount).EndLayer

            'make an additional entry in the holes array
            ReDim Preserve _holesDCodeArray(UBound(_holesDCodeArray) + 1)

        Next

        Process_Holes = a_intDCode

    End Function

    ''' <summary>
    ''' Registers thieving pads at their copper size; at export they are always dark.
    ''' </summary>
    Private Function Process_ThievingPads(ByVal a_intDCode As Integer) As Integer

        'this is a copy of the process three functions with the gerber specific used used to compile the DCode arrays
        'the pad lists and the assignment of the location to place the pad on the proper DCode array is different for each
        'however the pad DCodeArrays themselves are the same, to allow flashing of the pads with apertures and with these arrays
        'they can be compiled and replicated on the top bottom, ect layers during the final pass that compiles the data into gerber files
        'also for gerber, the minimum overlap of the pads into the positive and negative shapes has to be kept track of so that when the gerber is
        'generated the apertures used to flash the pads are the utmost outer limits

        'Begin by setting up the shapes that will be needed for drawing the pads by drawing the same kind of square (undersize) as the negative draw to fill in (overdraw) the traces to the extent defined
        'and pool the shape IDS, DCodes and locations with DCodes to put the proper ones in place for the DCode, Layer associaion and X,Y location for export later
        'in the aperture filing of the file for the top.. bottom layers and for the maska nd cover layers with the same coordinates and DCodes as the top, bottom and mask layers
        'then repeat the last step to export the final shapes once they have been processed

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the theiving pads and the list name
        Dim List_thievingPads As List(Of CCouponPad_Thieving) = _CEngineRef.ThievingPadList

        'add the theiving pads as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the ThievingPads_DCodeArray allowing it to be flashed.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_thievingPads.Count - 1
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(List_thievingPads.Item(intCount).PadSize, List_thievingPads.Item(intCount).PadShape)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_thievingPads.Item(intCount).PadShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_thievingPads.Item(intCount).PadSize.Width
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_thievingPads.Item(intCount).PadSize.Height

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            ElseIf intPad_dcode > -1 Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            ElseIf blnNewShapeNeedsAdded = False Then
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If

            'add the position and the layer number to the thieving pad DCode array
            _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).Position = List_thievingPads.Item(intCount).PadCenterPoint
            _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray)).Layer = List_thievingPads.Item(intCount).PadLayer

            'make an additional entry in the thieving pad array
            ReDim Preserve _thievingPadsDCodeArray(UBound(_thievingPadsDCodeArray) + 1)

        Next

        Process_ThievingPads = a_intDCode

    End Function

    ''' <summary>
    ''' Outline segments are drawn as lines, so the aperture is width by width with the outline's
    ''' pen shape.
    ''' </summary>
    Private Function Process_CouponOutline(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the outline and the list name
        Dim List_outline As List(Of CCouponOutline) = _CEngineRef.CouponOutlineList

        'add the outline lines as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the CouponOutline DCode array allowing it to be drawn.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intLine_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_outline.Count - 1
            intLine_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_outline.Item(intCount).OutlineWidth, _
                                List_outline.Item(intCount).OutlineWidth), List_outline.Item(intCount).OutlinePenShape)

            If intLine_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_outline.Item(intCount).OutlinePenShape
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_outline.Item(intCount).OutlineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_outline.Item(intCount).OutlineWidth

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).DCode = _apertures_DCode_Array(intLine_dcode).DCode
            End If

            'add the start and end points and the layer number to the outline DCode array
            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).StartPosition = List_outline.Item(intCount).StartPoint
            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).EndPosition = List_outline.Item(intCount).EndPoint
            ' The export loops never compare this 0 with a layer number; the outline file writes
            ' every entry.
            _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray)).Layer = 0 'coupon outline is not on a layer and its layer number assignment has no meaning

            'make an additional entry in the outline array
            ReDim Preserve _couponOutlineDCodeArray(UBound(_couponOutlineDCodeArray) + 1)

        Next

        Process_CouponOutline = a_intDCode

    End Function

    ''' <summary>
    ''' Anti traces are drawn as lines, so the anti trace width is used for both dimensions of the
    ''' aperture.
    ''' </summary>
    Private Function Process_AntiTraces(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the antitraces and the list name
        Dim List_AntiTraces As List(Of CCouponAnti_Trace) = _CEngineRef.AntiTraceList

        'add the atiTraces as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the antiTraces_DCodeArray allowing it to be drawn.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intTrace_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_AntiTraces.Count - 1
            intTrace_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_AntiTraces.Item(intCount).AntiTraceWidth, _
                                    List_AntiTraces.Item(intCount).AntiTraceWidth), List_AntiTraces.Item(intCount).AntiTracePenShape)

            If intTrace_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_AntiTraces.Item(intCount).AntiTraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_AntiTraces.Item(intCount).AntiTraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_AntiTraces.Item(intCount).AntiTracePenShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).DCode = _apertures_DCode_Array(intTrace_dcode).DCode
            End If

            'add the start and end points and the layer number to the antitrace DCode array
            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).StartPosition = List_AntiTraces.Item(intCount).StartPoint
            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).EndPosition = List_AntiTraces.Item(intCount).EndPoint
            _antiTraceDCodeArray(UBound(_antiTraceDCodeArray)).Layer = List_AntiTraces.Item(intCount).Layer

            'make an additional entry in the antitrace array
            ReDim Preserve _antiTraceDCodeArray(UBound(_antiTraceDCodeArray) + 1)

        Next

        Process_AntiTraces = a_intDCode

    End Function

    ''' <summary>
    ''' Registers ground contact traces at their copper width. The widened copies for the masks are
    ''' built separately from the same SPP_GroundContactTraceList.
    ''' </summary>
    Private Function Process_GroundContactTraces(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the ground contact traces and the list name
        Dim List_GroundContactTraces As List(Of CCouponGroundContactTrace) = _CEngineRef.SPP_GroundContactTraceList

        'add the GroundContactTraces as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the GroundContactTraces_DCodeArray allowing it to be drawn.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intTrace_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_GroundContactTraces.Count - 1
            intTrace_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_GroundContactTraces.Item(intCount).TraceWidth, _
                                    List_GroundContactTraces.Item(intCount).TraceWidth), List_GroundContactTraces.Item(intCount).TracePenShape)

            If intTrace_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_GroundContactTraces.Item(intCount).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_GroundContactTraces.Item(intCount).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_GroundContactTraces.Item(intCount).TracePenShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).DCode = _apertures_DCode_Array(intTrace_dcode).DCode
            End If

            'add the start and end points and the layer number to the ground contact trace DCode array
            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).StartPosition = List_GroundContactTraces.Item(intCount).StartPoint
            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).EndPosition = List_GroundContactTraces.Item(intCount).EndPoint
            _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray)).Layer = List_GroundContactTraces.Item(intCount).Layer

            'make an additional entry in the ground contact trace array
            ReDim Preserve _groundContactTraceDCodeArray(UBound(_groundContactTraceDCodeArray) + 1)

        Next

        Process_GroundContactTraces = a_intDCode

    End Function

    ''' <summary>
    ''' Trace width is used for both dimensions. For example, a round pen of width 0.005 gives a
    ''' circle that is 0.1270 across with the metric factor.
    ''' </summary>
    Private Function Process_Traces(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the traces and the list name
        Dim List_Traces As List(Of CCouponTrace) = _CEngineRef.TraceList

        'add the traces as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the TraceDCodeArray allowing it to be drawn.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intTrace_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_Traces.Count - 1
            intTrace_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_Traces.Item(intCount).TraceWidth, _
                        List_Traces.Item(intCount).TraceWidth), List_Traces.Item(intCount).TracePenShape)

            If intTrace_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_Traces.Item(intCount).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_Traces.Item(intCount).TraceWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_Traces.Item(intCount).TracePenShape

                'make an additional position in the aperture array
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True

            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _traceDCodeArray(UBound(_traceDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _traceDCodeArray(UBound(_traceDCodeArray)).DCode = _apertures_DCode_Array(intTrace_dcode).DCode
            End If

            'add the start and end points and the layer number to the TraceDCode array
            _traceDCodeArray(UBound(_traceDCodeArray)).StartPosition = List_Traces.Item(intCount).StartPoint
            _traceDCodeArray(UBound(_traceDCodeArray)).EndPosition = List_Traces.Item(intCount).EndPoint
            _traceDCodeArray(UBound(_traceDCodeArray)).Layer = List_Traces.Item(intCount).Layer

            'make an additional entry in the traces array
            ReDim Preserve _traceDCodeArray(UBound(_traceDCodeArray) + 1)

        Next

        Process_Traces = a_intDCode

    End Function

    ''' <summary>
    ''' Crosshair lines are drawn with an aperture of LineWidth in both dimensions and the line's
    ''' pen shape.
    ''' </summary>
    Private Function Process_CrosshairLines(ByVal a_intDCode As Integer) As Integer

        'we can not make aperture DCodes, draw them, then read the old data and re-draw it correctly
        'so we will have to draw it as we read in the data as there will be nothing but apertures being drawen once we call
        'this function

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the crosshairs and the list name
        Dim List_CrossHairLine As List(Of CCoupon_CrossHairLine) = _CEngineRef.CrossHairLineList

        'add the crosshair lines as apertures in case they are one of the shapes that can be converted to an aperture and only add it to
        'the aperture_Dcode list if it is not already in there, 
        'if it IS there find out what the DCode ID is that corresponds to it and assign that same DCode X X string to the DCode variable
        'in the crosshair DCode array allowing it to be drawn.

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intCrosshair_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_CrossHairLine.Count - 1
            intCrosshair_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_CrossHairLine.Item(intCount).LineWidth, _
                        List_CrossHairLine.Item(intCount).LineWidth), List_CrossHairLine.Item(intCount).TracePenShape)

            If intCrosshair_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_CrossHairLine.Item(intCount).LineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_CrossHairLine.Item(intCount).LineWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_CrossHairLine.Item(intCount).TracePenShape

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _crosshairDCodeArray(UBound(_crosshairDCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _crosshairDCodeArray(UBound(_crosshairDCodeArray)).DCode = _apertures_DCode_Array(intCrosshair_dcode).DCode
            End If

            'add the start and end points and the layer number to the crosshair DCode array
            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).StartPosition = List_CrossHairLine.Item(intCount).StartPoint
            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).EndPosition = List_CrossHairLine.Item(intCount).EndPoint
            _crosshairDCodeArray(UBound(_crosshairDCodeArray)).Layer = List_CrossHairLine.Item(intCount).Layer

            'make an additional entry in the crosshair array
            ReDim Preserve _crosshairDCodeArray(UBound(_crosshairDCodeArray) + 1)

        Next

        Process_CrosshairLines = a_intDCode

    End Function

    'this is called if the decision was made to put the planes to be defined mostly with traces outlining its areas (negative traces, thin masks) and pad flashes
    'for the bulkier areas (positive images), pads are not enough for the thin feature negative traces are drawn through them and that is enough for the positve
    'images, to define the minimum radius (measured from the edge of the pad to the edge of the hole), is not enough when drawing negative traces, the traces
    'will need to be added to the list of physical traces, as all traces then have their actual ends, when traces get removed they push the trace ends in and
    'more feature space for the pads are available.
    Private Function Process_Planes_As_Traces(ByVal a_intDCode As Integer) As Integer

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the planes and the list name
        Dim List_Planes As List(Of CCouponPlane) = _CEngineRef.PlaneList

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intTrace_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_Planes.Count - 1
            intTrace_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_Planes.Item(intCount).PlaneLength, _
                        List_Planes.Item(intCount).PlaneWidth), List_Planes.Item(intCount).PlanePenShape)

            If intTrace_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_Planes.Item(intCount).PlaneLength
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_Planes.Item(intCount).PlaneWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = List_Planes.Item(intCount).PlanePenShape

                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                'if the traces are not already in the project add the tracesthat are to be added to the new array position
                _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).DCode = _apertures_DCode_Array(intTrace_dcode).DCode
            End If
            'add the start and end points and the layer number to the plane traces DCode array
            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).StartPosition = List_Planes.Item(intCount).StartPoint
            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).EndPosition = List_Planes.Item(intCount).EndPoint
            _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray)).Layer = List_Planes.Item(intCount).Layer
            'make an additional entry in the plane traces array
            ReDim Preserve _planes_Trace_DCodeArray(UBound(_planes_Trace_DCodeArray) + 1)

        Next

        Process_Planes_As_Traces = a_intDCode

    End Function

    'Place the pads defined by the Plane list in the Planes_Pads_DCodeArray
    'Setup the Locations, DCodes and Shapes (square to fill in large areas) into the
    'Planes_Pads_DCodeArray

    Private Function Process_Planes_As_FlashPads(ByVal a_intDCode As Integer) As Integer

        'this is a direct copy from the old process one function wiht the params changed to those that are unique for the planes and the list name
        Dim List_Planes As List(Of CCouponPlane) = _CEngineRef.PlaneList

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intPad_dcode As Integer
        Dim intCount As Integer

        For intCount = 0 To List_Planes.Count - 1
            ' Each plane becomes one rectangular flash of PlaneLength by PlaneWidth. PlanePenShape
            ' is not consulted here, so the shape is always RECTANGLE. Example: a plane 2 long and
            ' 0.5 wide with the metric factor is defined as R,50.8000X12.7000.
            intPad_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(List_Planes.Item(intCount).PlaneLength, _
                        List_Planes.Item(intCount).PlaneWidth), eGERBER_APERTURE_SHAPE.RECTANGLE)

            If intPad_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = List_Planes.Item(intCount).PlaneLength
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = List_Planes.Item(intCount).PlaneWidth
                _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = eGERBER_APERTURE_SHAPE.RECTANGLE
                ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                blnNewShapeNeedsAdded = True
            Else
                'if the traces have already been added set blnNewShapeNeedsAdded to false
                blnNewShapeNeedsAdded = False
            End If

            If blnNewShapeNeedsAdded = True Then
                _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).DCode = "D" & CStr(a_intDCode)
                a_intDCode = a_intDCode + 1
            Else
                _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).DCode = _apertures_DCode_Array(intPad_dcode).DCode
            End If
            ' A rectangular aperture is centred on the flash point. The plane therefore spans
            ' CenterPoint plus or minus half its length in X, and plus or minus half its width in
            ' Y.
            _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).Position = List_Planes.Item(intCount).CenterPoint
            _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray)).Layer = List_Planes.Item(intCount).Layer
            ReDim Preserve _planes_Pads_DCodeArray(UBound(_planes_Pads_DCodeArray) + 1)
        Next

        Process_Planes_As_FlashPads = a_intDCode

    End Function

    'this funtction processes the text that is to be drawn on the layers
    'the ident text needs to be rendered as traces, since there is no known source from which to get gerber code for the characters
    'if a source can be made available the project could be engineered to output the ident character text as correctly formatted gerber
    'from their design tool. not as they are now traces as small arc stroke segmets, At the time of do this project the ident was generated directly by hand
    'and so small segmeted traces are what is given, as it was entirely a marketing function just to get a serial number of some kind on
    'the boards for commerical purposes. Since genraring the character tracks is a real time choice made then the DCode function
    'muts be on hold until after the text processing function is run and the text put in the DCode array.

    Private Function Process_Text(ByVal a_intDCode As Integer) As Integer

        Dim blnNewShapeNeedsAdded As Boolean = False
        Dim intText_dcode As Integer
        Dim CouponGerberString As CCouponGerberString

        ' Every stroke line of every string gets its own entry. All strokes of one string share
        ' one aperture of LineStrokeWidth with LinePenShape, so a string adds at most one new
        ' D-code however many strokes it has.
        For Each CouponGerberString In _CEngineRef.GerberStringList
            For Each ImpedanceFontLine As CGerberCharFontLine In CouponGerberString.StringCharLines_ArrayList
                intText_dcode = CheckAperture_DCode_AlreadyAdded(New SizeF(CouponGerberString.LineStrokeWidth, _
                                                                           CouponGerberString.LineStrokeWidth), _
                                                                           CouponGerberString.LinePenShape)

                If intText_dcode = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND) Then
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).DCode = "D" & CStr(a_intDCode)
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Width = CouponGerberString.LineStrokeWidth
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).ApertureSize.Height = CouponGerberString.LineStrokeWidth
                    _apertures_DCode_Array(UBound(_apertures_DCode_Array)).Shape = CouponGerberString.LinePenShape


                    ReDim Preserve _apertures_DCode_Array(UBound(_apertures_DCode_Array) + 1)
                    blnNewShapeNeedsAdded = True
                Else
                    blnNewShapeNeedsAdded = False
                End If

                If blnNewShapeNeedsAdded = True Then
                    'if the traces are not already in the project add the tracesthat are to be added to the new array position
                    _textDCodeArray(UBound(_textDCodeArray)).DCode = "D" & CStr(a_intDCode)
                    a_intDCode = a_intDCode + 1
                Else
                    'if the traces have already been added set blnNewShapeNeedsAdded to false
                    _textDCodeArray(UBound(_textDCodeArray)).DCode = _apertures_DCode_Array(intText_dcode).DCode
                End If
                'add the start and end points and the layer number to the text DCode array
                _textDCodeArray(UBound(_textDCodeArray)).StartPosition = ImpedanceFontLine.StartPoint
                _textDCodeArray(UBound(_textDCodeArray)).EndPosition = ImpedanceFontLine.EndPoint
                ' Each stroke takes its string's layer. The export compares this layer number to
                ' decide whether the stroke goes into a copper file or an ident file.
                _textDCodeArray(UBound(_textDCodeArray)).Layer = CouponGerberString.Layer

                ' Any TextDrawMode other than POSITIVE is stored as NEGATIVE.
                If CouponGerberString.TextDrawMode = eTEXT_DRAW_MODE.POSITIVE Then
                    _textDCodeArray(UBound(_textDCodeArray)).Polarity = ePOLARITY.POSITIVE
                Else
                    _textDCodeArray(UBound(_textDCodeArray)).Polarity = ePOLARITY.NEGATIVE
                End If

                'make an additional entry in the text array
                ReDim Preserve _textDCodeArray(UBound(_textDCodeArray) + 1)

            Next
        Next

        Process_Text = a_intDCode

    End Function

    ''' <summary>
    ''' Returns the index into _apertures_DCode_Array, not the D-code number, and callers read
    ''' .DCode at that index to reuse the code. -1 means this size and shape combination has not
    ''' been registered yet. Every construct type registers through this one search. So a flashed
    ''' pad and a drawn trace with equal size and shape share one aperture and one D-code, which is
    ''' allowed because polarity is set per object at export.
    ''' </summary>
    Private Function CheckAperture_DCode_AlreadyAdded(ByVal a_aperturesize As SizeF, _
                                                      ByVal a_shape As eGERBER_APERTURE_SHAPE) As Integer
        'This function checks to see if the DCode being requested has already been assigned to the shape to be drawn
        'Since this function is called many times, once for each construct to be converted to an aperture by its Process... sub
        'it is an efficiency improvement, this function checks to see if the shape requested is already in the system.
        'To be in the answer two criteria must be met, first the Aperture Size must already be in the file, secondly the shape aperture
        'type must also be present. If both of these conditions are met then it will be determined to exist and return the index of the existing
        'aperture to the caller.
        'If the aperture size and shape of the desired aperture do not exist in the system already, then it is a new shape and will need
        'to have a new DCode made, and -1 is returned

        Dim intCount As Integer
        'index of the aperture that already has the requested size and shape, -1 if there is none
        Dim intFoundDCode As Integer = CInt(eGERBER_RETURN_CODES.NO_APERTURE_FOUND)
        'search the aperture information array looking for an existing entry that has the same size and shape
        For intCount = 0 To UBound(_apertures_DCode_Array)
            ' Sizes are compared with exact Single equality. Two widths that should be equal but
            ' were reached by different arithmetic, such as a pad width plus the soldermask
            ' oversize against another pad's plain width, share a D-code only when the Single
            ' values match bit for bit. Otherwise they get two apertures whose sizes print the
            ' same after rounding to four decimals.
            If _apertures_DCode_Array(intCount).ApertureSize.Width = a_aperturesize.Width AndAlso _
                _apertures_DCode_Array(intCount).ApertureSize.Height = a_aperturesize.Height AndAlso _
                _apertures_DCode_Array(intCount).Shape = a_shape Then
                ' The first match wins. A combination is added only when no match exists, so there
                ' is at most one entry for each size and shape.
                intFoundDCode = intCount
                Exit For
            End If
        Next

        CheckAperture_DCode_AlreadyAdded = intFoundDCode


    End Function

#End Region

#End Region

End Class
