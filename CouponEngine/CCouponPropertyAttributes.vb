Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources

''' <summary>
''' Category, description and display name of the coupon properties as a property grid shows them.
''' Each text is looked up as a key in LocalizationResource.CouponPropertiesHelpMessageStrings; a
''' text the resources do not hold is shown as written.
''' </summary>
Friend Module MCouponPropertyText
    Private _locStringResource As ResourceManager

    Friend Function GetLocalisedText(ByVal a_strKey As String) As String
        If _locStringResource Is Nothing Then
            _locStringResource = New ResourceManager("LocalizationResource.CouponPropertiesHelpMessageStrings", [Assembly].Load("LocalizationResource"))
        End If
        Return _locStringResource.GetString(a_strKey)
    End Function
End Module

<AttributeUsage(AttributeTargets.Property)>
Public NotInheritable Class CCategory
    Inherits CategoryAttribute

    Public Sub New(ByVal a_strCategory As String)
        MyBase.New(a_strCategory)
    End Sub

    ' CategoryAttribute shows the text as written when this returns Nothing.
    Protected Overrides Function GetLocalizedString(ByVal value As String) As String
        Return GetLocalisedText(value)
    End Function
End Class

<AttributeUsage(AttributeTargets.Property)>
Public NotInheritable Class CDescription
    Inherits DescriptionAttribute

    Public Sub New(ByVal a_strDescription As String)
        MyBase.New(a_strDescription)
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return If(GetLocalisedText(DescriptionValue), DescriptionValue)
        End Get
    End Property
End Class

<AttributeUsage(AttributeTargets.Property)>
Public NotInheritable Class CGlobalize_DisplayName
    Inherits DisplayNameAttribute

    Private ReadOnly _strResourceKey As String

    Public Sub New(ByVal a_strResourceKey As String, ByVal a_strDisplayName As String)
        MyBase.New(a_strDisplayName)
        _strResourceKey = a_strResourceKey
    End Sub

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return If(GetLocalisedText(_strResourceKey), DisplayNameValue)
        End Get
    End Property
End Class
