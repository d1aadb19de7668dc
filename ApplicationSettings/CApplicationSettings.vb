Imports Microsoft.Win32
''' <summary>
''' Keeps the application settings as string values under
''' HKCU\Software\&lt;company&gt;\&lt;application&gt;\Settings, beside the MRUList key of CReg_MRUList.
''' </summary>
Public Class CApplicationSettings

    Private Const _strSETTINGS_REG_SUBKEY As String = "Settings"
    Private _str_HKCU_SOFTWARE_CGEN_SETTINGS_REG_SUBKEY As String = ""

    Public Sub New()
        _str_HKCU_SOFTWARE_CGEN_SETTINGS_REG_SUBKEY = "Software\" + Application.CompanyName + "\" + Application.ProductName + "\" + _strSETTINGS_REG_SUBKEY
    End Sub

    ''' <summary>
    ''' The stored value, or "" when the setting has not been written yet.
    ''' </summary>
    Public Function GetAppSettingValue(ByVal a_strKey As String) As String
        Using objSettingsRegSubKey As RegistryKey = Registry.CurrentUser.OpenSubKey(_str_HKCU_SOFTWARE_CGEN_SETTINGS_REG_SUBKEY)
            If objSettingsRegSubKey Is Nothing Then Return ""
            Return objSettingsRegSubKey.GetValue(a_strKey, "").ToString
        End Using
    End Function

    Public Sub SetAppSettingValue(ByVal a_strKey As String, ByVal a_strValue As String)
        Using objSettingsRegSubKey As RegistryKey = Registry.CurrentUser.CreateSubKey(_str_HKCU_SOFTWARE_CGEN_SETTINGS_REG_SUBKEY)
            objSettingsRegSubKey.SetValue(a_strKey, a_strValue)
        End Using
    End Sub

End Class
