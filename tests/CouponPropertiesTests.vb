Imports System.Reflection
Imports CouponEngine
Imports CouponGen
Imports System.Windows.Forms

''' <summary>
''' The coupon properties window (frmCouponProperties) over a coupon engine: each tab's
''' engine-to-form load and form-to-engine save, and the tab of the style in use.
''' </summary>
Public Class CouponPropertiesTests

    ''' <summary>
    ''' The properties form reads only a flag of the main form while these jobs run, so the main form
    ''' is left unconstructed: its start-up would claim the licence and show dialogs.
    ''' </summary>
    Private Shared Function NewPropertiesForm(a_CEngine As CCouponEngine) As frmCouponProperties
        Dim frmMainRef As frmMain = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        GC.SuppressFinalize(frmMainRef)
        Return New frmCouponProperties(frmMainRef, Nothing, a_CEngine, Nothing)
    End Function

    ''' <summary>
    ''' The engine's settings as its config file holds them, one leaf element each.
    ''' </summary>
    Private Shared Function ConfigValues(a_CEngine As CCouponEngine) As List(Of XElement)
        Dim swText As New IO.StringWriter()
        Dim xmlWriter As New Xml.XmlTextWriter(swText)
        a_CEngine.WriteConfigContent(xmlWriter)
        xmlWriter.Flush()
        Return XElement.Parse(swText.ToString()).Descendants().Where(Function(x) Not x.HasElements).ToList()
    End Function

    ''' <summary>
    ''' The form shows a Single with its seven digits, so a number may come back within that
    ''' precision; every other value must come back as it was.
    ''' </summary>
    Private Shared Sub AssertSameValues(a_lstExpected As List(Of XElement), a_lstActual As List(Of XElement))
        Assert.Equal(a_lstExpected.Count, a_lstActual.Count)
        For i As Integer = 0 To a_lstExpected.Count - 1
            Dim dblExpected, dblActual As Double
            Assert.Equal(a_lstExpected(i).Name, a_lstActual(i).Name)
            If Double.TryParse(a_lstExpected(i).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblExpected) AndAlso
               Double.TryParse(a_lstActual(i).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblActual) Then
                Assert.True(Math.Abs(dblExpected - dblActual) <= 0.000001 * Math.Max(1, Math.Abs(dblExpected)), a_lstExpected(i).ToString() & " <> " & a_lstActual(i).ToString())
            Else
                Assert.Equal(a_lstExpected(i).ToString(), a_lstActual(i).ToString())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns every switch of the engine and moves every mode to the one before it, so that check
    ''' boxes and radio buttons differ from what the form showed before.
    ''' </summary>
    Private Shared Sub OtherSwitches(a_CEngine As CCouponEngine)
        For Each pi As PropertyInfo In GetType(CCouponEngine).GetProperties().Where(Function(x) x.CanWrite AndAlso x.CanRead AndAlso x.GetIndexParameters().Length = 0)
            If pi.PropertyType Is GetType(Boolean) Then
                pi.SetValue(a_CEngine, Not CBool(pi.GetValue(a_CEngine)))
            ElseIf pi.PropertyType.IsEnum Then
                Dim lstModes As List(Of Integer) = [Enum].GetValues(pi.PropertyType).Cast(Of Object).Select(Function(x) CInt(x)).Distinct().OrderBy(Function(x) x).ToList()
                Dim intAt As Integer = lstModes.IndexOf(CInt(pi.GetValue(a_CEngine)))
                pi.SetValue(a_CEngine, [Enum].ToObject(pi.PropertyType, lstModes((intAt + lstModes.Count - 1) Mod lstModes.Count)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The form first shows the engine's defaults in mils; the engine then takes its inch defaults,
    ''' and then the opposite switches, which the tab loads and saves back. Every value must come
    ''' back as it was: a box the load leaves out still holds the mils value, a check box left out
    ''' keeps one state through both passes, and a radio button loaded for another mode saves that
    ''' mode.
    ''' </summary>
    <Theory>
    <InlineData("Global")>
    <InlineData("CopperThieving")>
    <InlineData("Style1")>
    <InlineData("Style1M")>
    <InlineData("Style2_3")>
    <InlineData("Style4")>
    <InlineData("StyleSMA1")>
    <InlineData("StyleSMA2")>
    <InlineData("StyleRIE")>
    <InlineData("Style_INGUN")>
    <InlineData("Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3")>
    <InlineData("Style_ATLAS_SPP")>
    <InlineData("Style_ATLAS_DELTA_L3")>
    <InlineData("Style_ATLAS_DELTA_L4")>
    Public Sub Tab_Load_Then_Save_Gives_Back_The_Engine_Values(a_strTab As String)
        Dim CEngine As New CCouponEngine()
        CEngine.Units = Metrics.CUnits.eUNITS.MILS
        CEngine.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.ALL)
        Using frm As frmCouponProperties = NewPropertiesForm(CEngine)
            frm.Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)

            CEngine.Units = Metrics.CUnits.eUNITS.INCH
            CEngine.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.ALL)
            For Each blnSwitched As Boolean In {False, True}
                If blnSwitched Then OtherSwitches(CEngine)
                Dim lstExpected As List(Of XElement) = ConfigValues(CEngine)

                CallPrivate(frm, "Load_CouponEngine_Members_To_Form_" & a_strTab & "_Properties")
                CallPrivate(frm, "Save_FormData_To_CouponEngine_Members_" & a_strTab & "_Properties")

                AssertSameValues(lstExpected, ConfigValues(CEngine))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Drags a value label a_intPixels to the right as the mouse does it: the hand cursor on entering,
    ''' the press, then one move with the left button held.
    ''' </summary>
    Private Shared Sub DragLabel(ByVal a_frm As frmCouponProperties, ByVal a_lbl As Label, ByVal a_intPixels As Integer)
        CallPrivate(a_frm, "LabelScrub_MouseEnter", a_lbl, EventArgs.Empty)
        CallPrivate(a_frm, "LabelScrub_MouseDown", a_lbl, New MouseEventArgs(MouseButtons.Left, 1, 10, 0, 0))
        If a_intPixels <> 0 Then CallPrivate(a_frm, "lblValueChange_MouseMove_Event", a_lbl, New MouseEventArgs(MouseButtons.Left, 1, 10 + a_intPixels, 0, 0))
    End Sub

    ''' <summary>
    ''' The RIE first structure X offset (default 1100 mils) moves one coarse step of 10 mils per pixel.
    ''' </summary>
    <Fact>
    Public Sub Dragging_The_RIE_First_Structure_X_Offset_Moves_It_From_Its_Default()
        Dim CEngine As New CCouponEngine()
        CEngine.Units = Metrics.CUnits.eUNITS.MILS
        CEngine.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.ALL)
        Using frm As frmCouponProperties = NewPropertiesForm(CEngine)
            frm.Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
            Assert.Equal("1100", frm.txtStyle_RIE_FirstStructureOffsetX.Text)

            Assert.Empty(AnsweringDialogs(Sub() DragLabel(frm, frm.lblStyle_RIE_FirstStructureOffsetX, 1)))
            Assert.Equal("1110", frm.txtStyle_RIE_FirstStructureOffsetX.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Pressing the label of a box the user has cleared starts a drag instead of throwing, and so
    ''' does a box typed with both a comma and a period: the drag starts from the value they give.
    ''' </summary>
    <Fact>
    Public Sub Pressing_The_Label_Of_A_Cleared_Box_Starts_A_Drag()
        Dim CEngine As New CCouponEngine()
        CEngine.Units = Metrics.CUnits.eUNITS.MILS
        CEngine.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.ALL)
        Using frm As frmCouponProperties = NewPropertiesForm(CEngine)
            frm.Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
            frm.txtCouponOutlineThickness.Text = ""

            DragLabel(frm, frm.lblCouponOutlineThickness, 0)
            Assert.Equal("", frm.txtCouponOutlineThickness.Text)

            frm.txtCouponOutlineThickness.Text = "1,0.5"
            DragLabel(frm, frm.lblCouponOutlineThickness, 1)
            Assert.Equal("20.5", frm.txtCouponOutlineThickness.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateSelectedTabToStyleUsed_Brings_The_Style_Tab_To_The_Front()
        Dim CEngine As New CCouponEngine()
        CEngine.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_2
        Using frm As frmCouponProperties = NewPropertiesForm(CEngine)
            frm.UpdateSelectedTabToStyleUsed()
            Assert.Equal("TabPage_CouponStyle_SMA2", frm.TabControl_Properties.SelectedTab.Name)
        End Using
    End Sub

End Class
