' Describes one structure held in a list. A caller passes a list of CStructure objects and an ID
' through SetStructuresRef_And_ID, and the form keeps both. Localised strings come from a resource
' manager over the LocalizationResource assembly.
Imports System.Reflection
Imports System.Resources
Imports CouponEngine

Imports ControlledImpedanceStructures.MConstants
Imports ControlledImpedanceStructures

Public Class frmStructureInfoBox

#Region " Constant "

    Private _intStructureIndex As Integer = -1

#End Region

#Region " Variables "

    Private _structureCollection As List(Of CStructure)
    Private _intStructureID As Integer
    ''' <summary>
    ''' Assembly.Load runs when the form is constructed, so if that assembly cannot be loaded, New
    ''' throws.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private _locStringResource As ResourceManager = New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    Private _eStructureType As eSTRUCTURE_MAINTYPE
    Private _strStructureName As String
    Private _strW1 As String
    Private _strS1 As String
    Private _strD1 As String

#End Region

    Public Sub New()

        InitializeComponent()

    End Sub

    Public Sub SetStructuresRef_And_ID(ByVal structuresRef As List(Of CStructure), ByVal structureID As Integer)

        _intStructureID = structureID
        ' This keeps the caller's list reference rather than a copy, so later changes to that list
        ' show here.
        _structureCollection = structuresRef

    End Sub

End Class
