' Reports the structures the coupon engine could not render, as a tab-separated table of ID, layer
' and reason, and marks each of those structures so it will not be generated. The constructor
' stores the list of ungenerated entries and the engine. Load looks up each entry's StructureIndex
' in the engine's StructuresUsedList, clears ToBeGenerated on that structure, and builds the row
' text. The window title and the column headings come from the LocalizationResource assembly.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports System.Resources
Imports CouponEngine

Public Class frmUngeneratedStructures_MsgBox

#Region "Variables ******************************************************************"
    Private _strMessage As String
    Private _CEngineRef As CCouponEngine
    Private _UnGeneratedStructsCollRef As List(Of CouponEngine.CUnGeneratedStructure)

    ''' <summary>
    ''' These field initializers run during construction, so loading the resource assembly happens
    ''' before the form is shown.
    ''' </summary>
    Private _myResources As Assembly = Assembly.Load("LocalizationResource")
    Private _locStringResource As New ResourceManager("LocalizationResource.MainFormStrings", _myResources)
#End Region


#Region "Constructor ******************************************************************"
    Public Sub New(ByVal pUnGeneratedStructsColl As List(Of CouponEngine.CUnGeneratedStructure), ByRef pCE As CCouponEngine)
        InitializeComponent()
        _CEngineRef = pCE
        _UnGeneratedStructsCollRef = pUnGeneratedStructsColl
    End Sub
#End Region


#Region "Form Loading ******************************************************************"
    Private Sub frmUngeneratedStructures_MsgBox_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Text = _locStringResource.GetString("STR_STRUCTURES_NOT_RENDERED") & vbNewLine & vbNewLine

        Dim strTitles As String = ""
        Dim strData As String = ""

        strTitles = strTitles & _locStringResource.GetString("STR_STRUCTURE_NOT_GENERATED_ID") & vbTab & vbTab _
                              & _locStringResource.GetString("STR_STRUCTURE_NOT_GENERATED_LAYER") & vbTab & vbTab _
                              & _locStringResource.GetString("STR_STRUCTURE_NOT_GENERATED_REASON") & vbNewLine

        Dim intStructsIndex As Integer
        Dim struct As ControlledImpedanceStructures.CStructure

        ' An empty list leaves the data box blank, while the heading row still shows.
        For n As Integer = 0 To _UnGeneratedStructsCollRef.Count - 1

            ' StructureIndex is a position in StructuresUsedList, not in the master collection.
            intStructsIndex = _UnGeneratedStructsCollRef(n).StructureIndex
            struct = _CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructsIndex)

            ' This change stays on the engine's structure after the dialog closes. Just showing
            ' the report excludes these structures from later generation.
            struct.ToBeGenerated = False

            strData = strData & struct.Structure_ID & vbTab & vbTab _
                     & struct.SignalLayer1 & vbTab & vbTab _
                     & _UnGeneratedStructsCollRef(n).GetUngenerated_Reason & vbTab & vbNewLine


        Next


        TextBox_Titles.Text = strTitles
        ' Focusing the box and then selecting zero characters at the end of its text puts the
        ' caret after the last line. TextBox1 is handled last, so it ends up with focus.
        TextBox_Titles.Focus()
        TextBox_Titles.Select(TextBox_Titles.Text.Length, 0)

        TextBox1.Text = strData
        TextBox1.Focus()
        TextBox1.Select(TextBox1.Text.Length, 0)


    End Sub
#End Region


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub


End Class
