' Lets the user switch two coupon licensing options, stored as True/False strings in application
' settings under Lossy_Coupon_Licencing and Ingun_Coupon_Licencing. On load each setting is read
' into its checkbox, and False is written back when the setting is missing or empty. OK writes
' both checkbox states back and tells the user a restart is needed, while Cancel closes without
' saving. Shown strings come from the MainFormStrings resources in the LocalizationResource
' assembly.
Option Explicit On

Imports ApplicationSettings


Public Class frmLicenseOptions

    Private _blnLossyCouponLicencing As Boolean

    Private _regApplicationSettings As New CApplicationSettings

    Private ReadOnly _myResources As System.Reflection.Assembly
    Private ReadOnly _locStringResource As System.Resources.ResourceManager

    Public Sub New()

        ' The localization assembly is loaded by name before InitializeComponent, so construction
        ' throws if that assembly cannot be found.
        _myResources = System.Reflection.Assembly.Load("LocalizationResource")
        _locStringResource = New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmLicenseOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Read_Lossy_Coupon_Licence_Setting()
        Read_Ingun_Coupon_Licence_Setting()
    End Sub

    Private Sub Read_Lossy_Coupon_Licence_Setting()

        Dim strLoss As String = ""
        Dim blnLossyCouponLicencing As Boolean = False

        strLoss = _regApplicationSettings.GetAppSettingValue("Lossy_Coupon_Licencing")
        ' A missing or empty value is treated as a first run: False is stored so later reads find
        ' an explicit value.
        If (String.IsNullOrEmpty(strLoss)) Then
            'Default to NO.
            blnLossyCouponLicencing = False
            _regApplicationSettings.SetAppSettingValue("Lossy_Coupon_Licencing", blnLossyCouponLicencing.ToString)
        Else
            ' CBool accepts "True" or "False" in any case, which is what Boolean.ToString writes,
            ' as well as numeric text; any other text throws.
            blnLossyCouponLicencing = CBool(strLoss)
        End If

        'Finally, set the GUI checkbox.
        chk_UseLossyCouponLicencing.Checked = blnLossyCouponLicencing


    End Sub

    Private Sub Read_Ingun_Coupon_Licence_Setting()

        Dim strIngun As String = ""
        Dim blnIngunaCouponLicencing As Boolean = False

        strIngun = _regApplicationSettings.GetAppSettingValue("Ingun_Coupon_Licencing")
        If (String.IsNullOrEmpty(strIngun)) Then
            'Default to NO.
            blnIngunaCouponLicencing = False
            _regApplicationSettings.SetAppSettingValue("Ingun_Coupon_Licencing", blnIngunaCouponLicencing.ToString)
        Else
            blnIngunaCouponLicencing = CBool(strIngun)
        End If

        'Finally, set the GUI checkbox.
        chk_UseIngunCouponLicencing.Checked = blnIngunaCouponLicencing


    End Sub


    Private Sub Button_Ok_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click

        If chk_UseLossyCouponLicencing.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Lossy_Coupon_Licencing", True.ToString)
        Else
            _regApplicationSettings.SetAppSettingValue("Lossy_Coupon_Licencing", False.ToString)
        End If

        If chk_UseIngunCouponLicencing.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Ingun_Coupon_Licencing", True.ToString)
        Else
            _regApplicationSettings.SetAppSettingValue("Ingun_Coupon_Licencing", False.ToString)
        End If

        ' Nothing in this form applies the new values to the running program; the message only
        ' asks the user to restart.
        MsgBox(_locStringResource.GetString("STR_SETTING_REQUIRES_RESTART"))

        Me.Close()

    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click

        Me.Close()

    End Sub


End Class
