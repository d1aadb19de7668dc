Imports System.Reflection
Imports System.Windows.Forms
Imports ControlledImpedanceStructures
Imports CouponEngine
Imports StackLayerData

''' <summary>
''' What several test classes share: a stack and an engine as the program builds them, the modal
''' dialogs a job opens, and the main window's private members.
''' </summary>
Friend Module TestHelpers

    ''' <summary>
    ''' A stack as frmNewCouponProperties builds it: layers 1..N of these types, then one default
    ''' element at the end.
    ''' </summary>
    Friend Function NewStack(ParamArray a_eTypes() As CConstants.eLAYERTYPE) As CStackup
        Dim arrLayerType(a_eTypes.Length) As CStackup.structLayerType
        For i As Integer = 0 To a_eTypes.Length - 1
            arrLayerType(i).LayerNumber = i + 1
            arrLayerType(i).LayerType = a_eTypes(i)
        Next
        Dim objStack As New CStackup()
        objStack.ProduceLayerData(a_eTypes.Length, arrLayerType)
        Return objStack
    End Function

    ''' <summary>
    ''' An engine in a_eUnits with the default coupon settings, over a stack of these layer types and
    ''' an empty structure list in the same units.
    ''' </summary>
    Friend Function NewEngine(ByVal a_eUnits As Metrics.CUnits.eUNITS, ParamArray a_eTypes() As CConstants.eLAYERTYPE) As CCouponEngine
        Dim oEngine As New CCouponEngine()
        oEngine.Units = a_eUnits
        oEngine.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.ALL)
        oEngine.SetStackupObjRef(NewStack(a_eTypes))
        oEngine.NumberOfLayers = a_eTypes.Length
        oEngine.SetStructuresObjRef(New CStructuresMain(a_eUnits))
        Return oEngine
    End Function

    ''' <summary>
    ''' Runs a_action while a timer on the test thread notes the modal dialogs it opens, with the
    ''' message of a CustomMessageBox, the W1 and impedance fields of an add-structure dialog and the
    ''' text of a DEBUG dump.
    ''' a_strAnswer is the button pressed in a message box, the structure taken with OK in the
    ''' InStack structure browser, or the file name a file dialog (under Mono a form of its own)
    ''' takes; an add-structure dialog adds its structure and is closed, other dialogs are closed.
    ''' </summary>
    Friend Function AnsweringDialogs(ByVal a_action As Action, Optional ByVal a_strAnswer As String = "") As List(Of String)
        Dim lstDialogs As New List(Of String)
        Using tmrAnswer As New Timer With {.Interval = 200}
            AddHandler tmrAnswer.Tick, Sub()
                                           For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If frmOpen.Modal Then
                                                   Dim msgBox As CouponGen.CustomMessageBox = TryCast(frmOpen, CouponGen.CustomMessageBox)
                                                   Dim frmAdd As CouponGen.frmImpedanceProperties = TryCast(frmOpen, CouponGen.frmImpedanceProperties)
                                                   Dim dlgDump As CouponGen.dlgDebug = TryCast(frmOpen, CouponGen.dlgDebug)
                                                   lstDialogs.Add(frmOpen.GetType().Name & If(msgBox Is Nothing, "", ": " & msgBox.lblMessage.Text) &
                                                                  If(frmAdd Is Nothing, "", ": " & frmAdd.txtW1.Text & " " & frmAdd.txtZoZDiff.Text) &
                                                                  If(dlgDump Is Nothing, "", ": " & dlgDump.txtDebug.Text))
                                                   Dim frmBrowser As CouponGen.frmStructureNameBrowser_InStack = TryCast(frmOpen, CouponGen.frmStructureNameBrowser_InStack)
                                                   Dim btnAnswer As Button = If(msgBox Is Nothing, Nothing, {msgBox.btnButton1, msgBox.btnButton2, msgBox.btnButton3}.FirstOrDefault(Function(btn) btn.Visible AndAlso btn.Text = a_strAnswer))
                                                   Dim cboFileName As ComboBox = If(frmOpen.GetType().DeclaringType Is GetType(CommonDialog), frmOpen.Controls.OfType(Of ComboBox).FirstOrDefault(Function(cbo) cbo.DropDownStyle = ComboBoxStyle.DropDown), Nothing)
                                                   If frmBrowser IsNot Nothing Then
                                                       frmBrowser.ListBox_StructureName.SelectedItem = a_strAnswer
                                                       frmBrowser.btnOK.PerformClick()
                                                   ElseIf cboFileName IsNot Nothing Then
                                                       cboFileName.Text = a_strAnswer
                                                       frmOpen.AcceptButton.PerformClick()
                                                   ElseIf btnAnswer IsNot Nothing Then
                                                       btnAnswer.PerformClick()
                                                   Else
                                                       If frmAdd IsNot Nothing Then frmAdd.btnAdd.PerformClick()
                                                       frmOpen.Close()
                                                   End If
                                               End If
                                           Next
                                       End Sub
            tmrAnswer.Start()
            a_action()
        End Using
        Return lstDialogs
    End Function

    Friend Function NewMainWindow() As CouponGen.frmMain
        Dim frm As CouponGen.frmMain = Nothing
        AnsweringDialogs(Sub()
                             frm = New CouponGen.frmMain()
                             frm.Show()
                         End Sub)
        Return frm
    End Function

    Friend Function Engine(ByVal a_frm As CouponGen.frmMain) As CCouponEngine
        Return CType(GetType(CouponGen.frmMain).GetField("_CEngineRef", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(a_frm), CCouponEngine)
    End Function

    Friend Sub CallPrivate(ByVal a_obj As Object, ByVal a_strMethod As String, ByVal ParamArray a_args() As Object)
        a_obj.GetType().GetMethod(a_strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(a_obj, a_args)
    End Sub

End Module
