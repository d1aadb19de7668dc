Option Explicit On
Option Strict On

Imports ControlledImpedanceStructures
Imports Metrics
Imports StackLayerData

Partial Public Class CCouponEngine

#Region " Units "

    ''' <summary>
    ''' Converts a default value that is defined in inches into the engine's current Units. For
    ''' example, 0.05 in becomes 50 in MILS, 1.27 in MM, and 1270 in MICRONS.
    ''' </summary>
    Public Function Convert_Default_Inch_To_CurrentUnits(ByVal InchVal As Single) As Single
        'The default control values are defined in inches.  This function converts the default control values
        'that are defined in Inches to the current units scale for proper drawing and exporting.
        Dim sngFactor As Single

        ' This factor table must stay in step with the one in ConvertPropertyUnits. Otherwise a
        ' default placed with this function would not line up with properties converted by that
        ' sub.
        Select Case Units
            Case CUnits.eUNITS.UNKNOWN
                sngFactor = 1
            Case CUnits.eUNITS.MICRONS
                sngFactor = 25400
            Case CUnits.eUNITS.MM
                sngFactor = 25.4
            Case CUnits.eUNITS.MILS
                sngFactor = 1000
            Case CUnits.eUNITS.INCH
                sngFactor = 1
        End Select

        ' sngFactor starts at 0. If Units matches none of the cases above, the result is 0 for any
        ' input.
        Convert_Default_Inch_To_CurrentUnits = InchVal * sngFactor
    End Function

#End Region


    ''' <summary>
    ''' The engine keeps the caller's CStackup object, not a copy of its values. Changes made to
    ''' that stackup later are seen by the engine. ByRef only affects the caller's variable during
    ''' this call. If the caller later points its variable at a different stackup, StackupRef still
    ''' refers to the one passed here.
    ''' </summary>
    Public Sub SetStackupObjRef(ByRef a_stk As CStackup)
        'This sub will allow the object that created the instance of the Coupon Engine
        'object to pass the Stack Up object reference to the Coupon Engine.  This allows
        'the Coupon Engine to reference other properties in the stack up without having
        'to store a local value.
        'Added 10/10/2012   1.1.4.3
        StackupRef = a_stk
    End Sub

    ''' <summary>
    ''' The engine keeps the caller's CStructuresMain object, not a copy. StructureToBeGenerated
    ''' reads and writes through this reference, so this sub must be called before that one.
    ''' </summary>
    Public Sub SetStructuresObjRef(ByRef a_imp As CStructuresMain)
        'This sub will allow the object that created the instance of the Coupon Engine
        'object to pass the Impedance Structures object reference to the Coupon Engine.
        'This allows the Coupon Engine to reference other properties in the Impedance
        'Structures Object without having to store a local value.
        'Added 10/14/2013       1.3.0.1
        ImpStructuresRef = a_imp
    End Sub

#Region " Export Handling "
    ''' <summary>
    ''' A new exporter is created for each call and given this engine. It therefore works from the
    ''' engine's current state, including its current units.
    ''' </summary>
    Public Sub Export_To_Gerber_A(ByVal strBaseFilename As String, ByVal eCoating As MConstants_MISC.eCOATING_TYPE, ByVal blnIncludeDrillFile As Boolean, ByVal blnSuppressRedundantInnerLayerPads As Boolean)
        'This sub will export gerber files in the RS-274X format for the
        'generated coupon.  This uses the pass 'A' sub directory naming convention.
        'Added 1.3.2.4
        Dim pGerberA As New CExportEngine_Gerber_A(Me)
        ' The layer suffixes, extension and flags are all passed by position. Many of them are
        ' Strings, so swapping two suffixes still compiles but writes files under the wrong names.
        ' Keep this order matched to the parameter order of Export_RS274X.
        pGerberA.Export_RS274X(strBaseFilename, GerberExport_A_Layer_Suffix, GerberExport_A_SoldermaskUpper_Suffix, GerberExport_A_SoldermaskLower_Suffix, GerberExport_A_CoverlayUpper_Suffix, GerberExport_A_CoverlayLower_Suffix, GerberExport_A_Drills_Suffix, GerberExport_A_CouponOutline_Suffix, GerberExport_A_IdentUpper_Suffix, GerberExport_A_IdentLower_Suffix, GerberExport_A_FileExtension, blnIncludeDrillFile, blnSuppressRedundantInnerLayerPads, eCoating)
    End Sub

    ''' <summary>
    ''' A new pass 'B' exporter is created for each call and given this engine, so it reads the
    ''' engine's current state. Pass 'B' takes a directory plus full per-layer file names, unlike
    ''' pass 'A', which takes a base file name plus suffixes.
    ''' </summary>
    Public Sub Export_To_Gerber_B(ByVal a_strDirectory As String, ByVal blnSuppressRedundantInnerLayerPads As Boolean, ByVal CoatingTypeFile As MConstants_MISC.eCOATING_TYPE)
        'This sub will export gerber files in the RS-274X format for the
        'generated coupon.  This uses the pass 'B' sub directory naming convention.
        Dim pGerberB As New CExportEngine_Gerber_B(Me)
        ' As with pass 'A', the many String file names are passed by position. They must stay in
        ' the same order as the parameters of this Export_RS274X.
        pGerberB.Export_RS274X(a_strDirectory, GerberExport_B_TopLayer_Filename, GerberExport_B_BottomLayer_Filename, GerberExport_B_InnerPlaneLayer_Filename, GerberExport_B_InnerSignalLayer_Filename, GerberExport_B_SoldermaskUpper_Filename, GerberExport_B_SoldermaskLower_Filename, GerberExport_B_CoverlayUpper_Filename, GerberExport_B_CoverlayLower_Filename, GerberExport_B_CouponOutline_Filename, GerberExport_B_IdentUpper_Filename, GerberExport_B_IdentLower_Filename, GerberExport_B_Drills_Filename, GerberExport_B_UseFileExension, GerberExport_B_FileExtension, blnSuppressRedundantInnerLayerPads, CoatingTypeFile)
    End Sub

    ''' <summary>
    ''' Writes only the NC Drill file, to the exact file name given. A new drill exporter is created
    ''' for each call and given this engine.
    ''' </summary>
    Public Sub Export_To_NCDrill(ByVal strFilename As String)
        'This sub will export the NC Drill file associated with this generated coupon.
        Dim pDrill As New CExportEngine_NCDrill(Me)
        ' The drill data comes from the engine's current state, so it reflects whatever units the
        ' engine is in when this is called.
        pDrill.Export_NCDrill(strFilename)
    End Sub
#End Region

#Region " Utilities "
    ''' <summary>
    ''' The StructureID is not a list position. It is translated to the index in StructuresUsedList
    ''' before the flag is set.
    ''' </summary>
    Public Sub StructureToBeGenerated(ByVal a_intStructureID As Integer, ByVal a_blnGenerate As Boolean)
        'This sub will take in the StructureID of a specific instance of a structure
        'based on the Impedance Structure Object.  It will set the ToBeGenerated flag
        'to the value passed int he a_blnGenerate.  This is used to trim off
        'strucutres from the stack up when it is distributed to other
        'pages so that the source impedance structure does not appear.

        'Get the Index based on the StructureID
        Dim intStructureIndex As Integer
        ' The returned index is used directly on the next line. The ID must therefore belong to a
        ' structure in StructuresUsedList, and ImpStructuresRef must already be set through
        ' SetStructuresObjRef.
        intStructureIndex = ImpStructuresRef.GetUsedStructureIndex_By_StructureID(a_intStructureID)

        ' Only the ToBeGenerated flag changes here. Nothing is regenerated by this sub, so the
        ' flag takes effect the next time the coupon is generated.
        ImpStructuresRef.StructuresUsedList(intStructureIndex).ToBeGenerated = a_blnGenerate
    End Sub

    ''' <summary>
    ''' Clears highlighting on every signal pad, trace and Gerber string in one pass. This is done
    ''' here rather than by each object, so the objects do not need their own recalc calls just to
    ''' get a highlight color.
    ''' </summary>
    Public Sub UnHighlightAllStructures()
        'This sub will loop through all of the objects and tell them
        'to unhighlight.  This is significantly easier than each
        'object trying to handle itself.  This would require individual
        'recalc calls to get the highlight color as well (something it
        'just doesn't need to do in its own object.  This is used when
        'the user clicks off of objects on the form and the screen needs
        'to be completely refreshed.
        Dim i As Integer

        'Loop through the list of signal pads
        For i = 0 To _SignalPadList.Count - 1
            ' The For upper bound is evaluated once, when the loop starts. The list must not have
            ' items added or removed while this loop runs. When a list is empty, the bound is -1
            ' and the body is skipped.
            _SignalPadList(i).Highlight_Pad(False)
        Next i

        'Loop through the list of traces
        For i = 0 To _TraceList.Count - 1
            ' Same rule as the pad loop: the trace list must not change size during the loop, and
            ' an empty list is skipped.
            _TraceList(i).Highlight_Trace(False)
        Next i

        'Loop through the list of gerber strings
        For i = 0 To _GerberStringsList.Count - 1
            ' Same rule as the pad loop: the Gerber strings list must not change size during the
            ' loop, and an empty list is skipped.
            _GerberStringsList(i).Highlight_Text(False)
        Next i

    End Sub
#End Region

End Class
