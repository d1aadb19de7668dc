Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports ApplicationSettings
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponGen

''' <summary>
''' The Tools and Help dialogs of the main window, driven through their controls: what each saves
''' is what the next opening, the next start or the next structure gets.
''' </summary>
Public Class DialogsTests

    <Fact>
    Public Sub EnvironmentOptions_Close_Saves_The_Settings_The_Next_Opening_Reads()
        Using frm As New frmAppEnvironmentOptions(New CouponEngine.CCouponEngine())
            frm.Show()
            frm.NumericUpDown_NumberOf_MRU_Entries.Value = 7
            frm.TrackBar_DataBoxOpacity.Value = 29
            frm.chk_Display_Loss_Coupons_Message.Checked = False
            frm.btnClose.PerformClick()
        End Using
        Assert.Equal("7", New CApplicationSettings().GetAppSettingValue("Number_Of_MRU_Entries"))
        Using frm As New frmAppEnvironmentOptions(New CouponEngine.CCouponEngine())
            frm.Show()
            Assert.Equal(29, frm.TrackBar_DataBoxOpacity.Value)
            Assert.False(frm.chk_Display_Loss_Coupons_Message.Checked)
            frm.chk_Display_Loss_Coupons_Message.Checked = True
            frm.btnClose.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' The defaults are kept in the CITS file: the settings object the main window reads at start
    ''' gives them to a structure added then, and the dialog shows them again, the tolerance too.
    ''' </summary>
    <Fact>
    Public Sub CitsDefaults_Saved_On_Close_Go_To_The_Next_New_Structure_And_Back_Into_The_Dialog()
        Using frm As New frmCITS_TestProperties(New CCITS_GlobalSettings())
            frm.Show()
            frm.ComboBox_Units.SelectedIndex = 3
            frm.ComboBox_OhmsPerDivision.SelectedIndex = 2
            frm.RadioButtonProbeChannelSelect_Diff.Checked = True
            frm.ComboBoxProbeChannelSelect_Differential.SelectedIndex = 1
            frm.RadioButton_Tolerance_Ohms.Checked = True
            frm.txtTolerancePlus.Text = "4"
            frm.txtUnbalancedWarningLimit.Text = "3"
            frm.btnOK.PerformClick()
        End Using

        Dim oAtStart As New CCITS_GlobalSettings()
        oAtStart.ReadCITS_Settings_File()
        Dim oStructure As New CStructure With {.TargetTolerance = 10}
        oStructure.Assign_CITs_Test_Settings_From_Global_Defaults(oAtStart, 1)
        Assert.Equal(eCITS_HORIZONTAL_UNITS.MILLIMETER, oStructure.CITSTEST_Horizontal_Units)
        Assert.Equal(10, oStructure.CITSTEST_Vertical_OhmsPerDivision)
        Assert.Equal(eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4, oStructure.CITSTEST_ProbeChannelSelection)
        Assert.Equal(eCITS_TOLERANCE_MODE.OHMS, oStructure.CITSTEST_ToleranceMode)
        Assert.Equal(3.0F, oStructure.CITSTEST_UnbalancedWarningLimit)

        Using frm As New frmCITS_TestProperties(New CCITS_GlobalSettings())
            frm.Show()
            Assert.True(frm.RadioButton_Tolerance_Ohms.Checked)
            Assert.Equal("4", frm.txtTolerancePlus.Text)
            frm.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A lone separator in a tolerance box is refused by OK, and closing the dialog then keeps the
    ''' stored tolerance.
    ''' </summary>
    <Fact>
    Public Sub CitsDefaults_Lone_Separator_Is_Refused_And_Closing_Keeps_The_Stored_Tolerance()
        Using frm As New frmCITS_TestProperties(New CCITS_GlobalSettings())
            frm.Show()
            frm.txtTolerancePlus.Text = "4"
            frm.btnOK.PerformClick()
        End Using
        Using frm As New frmCITS_TestProperties(New CCITS_GlobalSettings())
            frm.Show()
            frm.txtTolerancePlus.Text = "."
            Assert.Equal({"MessageBoxForm"}, AnsweringDialogs(Sub() frm.btnOK.PerformClick()))
            frm.Close()
        End Using
        Dim oSaved As New CCITS_GlobalSettings()
        oSaved.ReadCITS_Settings_File()
        Assert.Equal(4.0F, oSaved.Tolerance_Plus)
    End Sub

    ''' <summary>
    ''' Serves versions.xml with a_strVersion as the update server's CURRENT_VERSION to one request,
    ''' through the proxy setting that reaches the vendor's address, and returns the dialog's answer.
    ''' </summary>
    Private Shared Function CheckForUpdateAnswer(ByVal a_strVersion As String) As String
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim tskServe As Task = Task.Run(Sub()
                                            Using client As TcpClient = listener.AcceptTcpClient()
                                                Dim reader As New IO.StreamReader(client.GetStream())
                                                Do While Not String.IsNullOrEmpty(reader.ReadLine())
                                                Loop
                                                Dim bytBody() As Byte = Text.Encoding.ASCII.GetBytes("<VERSIONS><COUPON_GENERATOR><CURRENT_VERSION>" & a_strVersion &
                                                                                                     "</CURRENT_VERSION></COUPON_GENERATOR></VERSIONS>")
                                                Dim bytHeader() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & bytBody.Length &
                                                                                                       vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                client.GetStream().Write(bytHeader, 0, bytHeader.Length)
                                                client.GetStream().Write(bytBody, 0, bytBody.Length)
                                            End Using
                                        End Sub)
        Dim proxyBefore As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://localhost:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Try
            Using frm As New frmCheckUpdate()
                frm.Show()
                frm.CheckUpdate_Start()
                Dim dteGiveUp As Date = Now.AddSeconds(20)
                Do While frm.BackgroundWorker1.IsBusy OrElse frm.ProgressBar_Update.MarqueeAnimationSpeed <> 0
                    Application.DoEvents()
                    If Now > dteGiveUp Then Exit Do
                Loop
                Application.DoEvents()
                Return frm.lblMessage1.Text
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxyBefore
            listener.Stop()
            tskServe.Wait(5000)
        End Try
    End Function

    <Fact>
    Public Sub CheckForUpdates_Tells_Of_A_Newer_Version_And_Of_The_Same_One()
        Dim verRunning As Version = GetType(frmCheckUpdate).Assembly.GetName().Version
        Assert.StartsWith("A Newer version is available.", CheckForUpdateAnswer(New Version(verRunning.Major + 1, 0, 0, 0).ToString()))
        Assert.Equal("You are running the latest version", CheckForUpdateAnswer(verRunning.ToString()))
    End Sub

    <Fact>
    Public Sub MsgBoxCheck_DoNotAskAgain_Is_Saved_On_OK_Only()
        Dim objSettings As New CApplicationSettings()
        objSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", True.ToString)
        For Each blnOK As Boolean In {False, True}
            Using frm As New frmMsgBoxCheck("Message", frmMsgBoxCheck.eMESSAGE_TYPE.STRUCTURES_WILL_BE_DELETED_ON_LAYER_DELETE)
                frm.Show()
                frm.chkDoNot_Ask_Again.Checked = True
                If blnOK Then frm.OK_Button.PerformClick() Else frm.Cancel_Button.PerformClick()
            End Using
            Assert.Equal((Not blnOK).ToString, objSettings.GetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete"))
        Next
        objSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", True.ToString)
    End Sub

    ''' <summary>
    ''' The language menu's choice is written to the default config when the main window closes
    ''' and is the one ticked, and the UI culture, at the next start.
    ''' </summary>
    <Fact>
    Public Sub Language_Choice_Is_Applied_At_The_Next_Start()
        Dim cultureBefore As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Dim frm As frmMain = Nothing
        Try
            AnsweringDialogs(Sub()
                                 frm = New frmMain()
                                 frm.Show()
                                 frm.MenuItem_Tools_Language_German.PerformClick()
                                 frm.Close()
                                 frm = New frmMain()
                             End Sub)
            Assert.True(frm.MenuItem_Tools_Language_German.Checked)
            Assert.Equal("de", Threading.Thread.CurrentThread.CurrentUICulture.Name)
        Finally
            AnsweringDialogs(Sub()
                                 frm.Show()
                                 frm.MenuItem_Tools_Language_English.PerformClick()
                                 frm.Close()
                             End Sub)
            Threading.Thread.CurrentThread.CurrentUICulture = cultureBefore
        End Try
    End Sub

    ''' <summary>
    ''' The stack menu's "Add impedance structure from Si" opens the add-structure dialog with the
    ''' structure on the clipboard selected and filled in (inches there, mils here); Add puts it on the
    ''' selected layer.
    ''' </summary>
    <Fact>
    Public Sub StackMenu_AddFromSi_Adds_The_Clipboard_Structure_To_The_Selected_Layer()
        Dim frm As frmMain = NewMainWindow()
        Try
            Engine(frm).StackupRef.LayersList.AddRange(NewStack(StackLayerData.CConstants.eLAYERTYPE.SIGNAL, StackLayerData.CConstants.eLAYERTYPE.PLANE, StackLayerData.CConstants.eLAYERTYPE.SIGNAL).LayersList)
            GetType(frmMain).GetField("_intCurrentSelectedStackLayer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, 3)
            Clipboard.SetText("POLAR SISTRUCTURE=1|STRUCTURE NUMBER=32|CURRENT UNITS=6|W1=0.005|ZO=48")
            Assert.Equal({"frmImpedanceProperties: 5 48"}, AnsweringDialogs(Sub() frm.ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.PerformClick()))
            Assert.Equal(3, Engine(frm).ImpStructuresRef.StructuresUsedList.Single().SignalLayer1)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The stack grid's right-click menu is the stack menu, whose items the grid's MouseDown sets up.
    ''' </summary>
    <Fact>
    Public Sub StackGrid_RightClick_Opens_The_Stack_Menu()
        Dim frm As frmMain = NewMainWindow()
        Try
            Assert.Same(frm.ContextMenuStrip_Stack, frm.dgvStack.ContextMenuStrip)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The user coupon text box stands in the tool strip, wide enough to type into.
    ''' </summary>
    <Fact>
    Public Sub UserCouponText_Box_Shows_In_The_Tool_Strip()
        Dim frm As frmMain = NewMainWindow()
        Try
            Assert.False(frm.ToolStripTextBox_UserCouponText.IsOnOverflow)
            Assert.Equal(160, frm.ToolStripTextBox_UserCouponText.TextBox.Width)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tools > Generate coupon > Style 1M and GGB SET2DIL rev. 3 run their style as the toolbar items
    ''' do, up to the licence check, which the refusing stand-in stops at "not activated".
    ''' </summary>
    <Fact>
    Public Sub ToolsMenu_Generate_Items_Run_Their_Style_Up_To_The_Licence_Check()
        Dim frm As frmMain = NewMainWindow()
        Try
            Assert.Equal({"frmNotActivated"}, AnsweringDialogs(Sub() frm.MenuItem_Tools_GenerateCoupon_Style1M.PerformClick()))
            ' Enabled as after a granted loss coupon licence claim
            frm.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Enabled = True
            Assert.Contains("frmNotActivated", AnsweringDialogs(Sub() frm.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.PerformClick()))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tools > CITS structure descriptions opens the CITS test editor of each structure in turn.
    ''' </summary>
    <Fact>
    Public Sub CITS_Structure_Descriptions_Edits_Each_Structure()
        Dim frm As frmMain = NewMainWindow()
        Try
            For i As Integer = 0 To 1
                Dim oStructure As CStructure = Engine(frm).ImpStructuresRef.StructuresMasterColl(i)
                oStructure.Assign_CITs_Test_Settings_From_Global_Defaults(New CCITS_GlobalSettings(), 0)
                Engine(frm).ImpStructuresRef.StructuresUsedList.Add(oStructure)
            Next
            Assert.Equal({"frmCITS_TestEditPerStructure", "frmCITS_TestEditPerStructure"},
                         AnsweringDialogs(Sub() frm.MenuItem_Tools_ChangeCITSTestStructureDescriptioms.PerformClick()))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The DEBUG dumps of stack layers, copper-thieving keep-outs and holes show each item's values.
    ''' </summary>
    <Fact>
    Public Sub Debug_Dumps_Show_Each_Items_Values()
        Dim frm As frmMain = NewMainWindow()
        Try
            Dim oEngine As CouponEngine.CCouponEngine = Engine(frm)
            oEngine.StackupRef.LayersList.Add(New StackLayerData.CLayer(1, StackLayerData.CConstants.eLAYERTYPE.PLANE, StackLayerData.CConstants.eMixedLayerProcessing.NotMixedLayer, True))
            oEngine.CopperThievingKeepOut_RegionMasterList.Add(New CouponEngine.CCouponCopperThieving_Keepout(New Drawing.Region(New Drawing.RectangleF(1, 2, 3, 4)), Nothing,
                CouponEngine.MConstants_MISC.eREGIONTYPE.VIAHOLE, 2, Metrics.CUnits.eUNITS.MILS))
            oEngine.HoleList.Add(New CouponEngine.CCouponHole(7, New Drawing.PointF(5, 6), New Drawing.SizeF(8, 8), 1, 4, CouponEngine.MConstants_MISC.eHOLE_TYPE.NORMAL))
            Assert.Equal({"dlgDebug: 0 : LayerNumber=1 | LayerType=PLANE | MixedLayerProcessing=NotMixedLayer | InvertText=True" & vbCrLf & "Total layers : 1"},
                         AnsweringDialogs(Sub() frm.MenuItem_DEBUG_OutputStackLayerData.PerformClick()))
            Assert.Equal({"dlgDebug: 1" & vbTab & "RegionType=VIAHOLE | Layer=2 | Bounds={X=1,Y=2,Width=3,Height=4} | Units=MILS" & vbCrLf},
                         AnsweringDialogs(Sub() frm.MenuItem_DEBUG_CopperThieving_KeepOut_Data.PerformClick()))
            Assert.Equal({"dlgDebug: Structure_ID=7 | HoleType=NORMAL | Layers=1-4 | Position={X=5, Y=6} | Shape=ROUND | Size={Width=8, Height=8} | Style=NEGATIVE" & vbCrLf},
                         AnsweringDialogs(Sub() frm.MenuItem_DEBUG_OutputHolesData.PerformClick()))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The loss default buttons of the add-structure dialog fill the loss fields in the current
    ''' units (mils); Delta-L has no trace separation and leaves that field as it was.
    ''' </summary>
    <Fact>
    Public Sub LossDefaults_Buttons_Fill_The_Loss_Fields_In_Current_Units()
        ' The loss fields are enabled as after a granted loss coupon licence claim.
        Dim oEngine As CouponEngine.CCouponEngine = NewEngine(Metrics.CUnits.eUNITS.MILS, StackLayerData.CConstants.eLAYERTYPE.SIGNAL)
        oEngine.LossCouponsEnabled = True
        Using frm As New frmImpedanceProperties(oEngine, oEngine.ImpStructuresRef, New CCITS_GlobalSettings(), 1)
            frm.Show()
            frm.txtLoss_TraceWidth_ProbeExit.Text = "1"
            frm.btnSET2DILDefaults.PerformClick()
            Assert.Equal({6.0, 6.0, 20.0, 10.0, 10.0, 20.0},
                         {frm.txtLoss_TraceWidth_ProbeExit, frm.txtLoss_TraceWidth_LeadIn, frm.txtLoss_SignalPad_Size, frm.txtLoss_AntiPad_Additional,
                          frm.txtLoss_ViaHole_Size, frm.txtLoss_SET2SEIL_TraceSeparation}.Select(Function(t) Math.Round(CDbl(t.Text), 3)))
            frm.txtLoss_SET2SEIL_TraceSeparation.Text = "7"
            frm.btnDELTALDefaults.PerformClick()
            Assert.Equal({5.5, 5.0, 18.0, 32.0, 10.0, 7.0},
                         {frm.txtLoss_TraceWidth_ProbeExit, frm.txtLoss_TraceWidth_LeadIn, frm.txtLoss_SignalPad_Size, frm.txtLoss_AntiPad_Additional,
                          frm.txtLoss_ViaHole_Size, frm.txtLoss_SET2SEIL_TraceSeparation}.Select(Function(t) Math.Round(CDbl(t.Text), 3)))
        End Using
    End Sub

End Class
