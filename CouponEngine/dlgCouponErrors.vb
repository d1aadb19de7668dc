' Shows a collection of coupon errors one at a time, each with its error text, its solution text
' and a position counter. Load resets the shared zero-based index to the first error, and Previous
' and Next move it within bounds. All label text is rebuilt by one method that takes localized
' captions from a resource assembly loaded by name.
Imports System.Resources
Imports System.Reflection


Public Class dlgCouponErrors

#Region "Private Variables"
    Private _ErrorsColl As New CCouponError_Collection
    Private _intCurrentErrorIndex As Integer
#End Region

    Private ReadOnly _myResources As [Assembly] = [Assembly].Load("LocalizationResource")
    ''' <summary>
    ''' Both resource fields are initialized before the constructor body runs, so captions are ready
    ''' by the time Load fires.
    ''' </summary>
    Private ReadOnly _locStringResource As ResourceManager = New ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)


#Region "Public Methods"
    Public Sub New(ByRef pErrorsColl As CCouponError_Collection)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Replaces the empty collection created by the field initializer with the caller's
        ' collection.
        _ErrorsColl = pErrorsColl
    End Sub
#End Region

#Region "Private Methods"
    Private Sub dlgCouponErrors_Load(sender As Object, e As EventArgs) Handles Me.Load
        _intCurrentErrorIndex = 0
        UpdateTextMessages()
    End Sub

    Private Sub UpdateTextMessages()
        ' The index is zero-based but the counter is one-based, so index 0 of 3 errors shows "1 /
        ' 3".
        lblErrorOfTotalErrors.Text = _locStringResource.GetString("STR_ERROR") & " " & CStr(_intCurrentErrorIndex + 1) & " / " & CStr(_ErrorsColl.Count)
        lblErrorMessage.Text = _locStringResource.GetString("STR_ERROR") & vbCrLf & _ErrorsColl.Item(_intCurrentErrorIndex).ErrorMessageString.ToString
        lblSolutionMessage.Text = _locStringResource.GetString("STR_SOLUTION") & vbCrLf & _ErrorsColl.Item(_intCurrentErrorIndex).SolutionMessageString.ToString
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' Stops at the first error, where clicking does nothing.
        If _intCurrentErrorIndex > 0 Then
            _intCurrentErrorIndex -= 1
            UpdateTextMessages()
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Keeps the index at or below Count - 1, so clicking on the last error does nothing.
        If _intCurrentErrorIndex < (_ErrorsColl.Count - 1) Then
            _intCurrentErrorIndex += 1
            UpdateTextMessages()
        End If
    End Sub
#End Region

End Class
