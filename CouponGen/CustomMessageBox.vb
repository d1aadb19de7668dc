''' <summary>
''' The program's own message box, in place of MessageBox.Show: the message with an OK, OK/Cancel,
''' Yes/No or Yes/No/Cancel set of buttons. ShowDialog returns the DialogResult of the button pressed,
''' and Cancel when the box is closed from its title bar.
''' </summary>
Public Class CustomMessageBox

    Public Sub New(ByVal a_strMessage As String, ByVal a_eButtons As MessageBoxButtons)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = My.Application.Info.ProductName
        lblMessage.Text = a_strMessage

        Dim arrResults() As DialogResult
        Select Case a_eButtons
            Case MessageBoxButtons.OKCancel
                arrResults = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo
                arrResults = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.YesNoCancel
                arrResults = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case Else
                arrResults = {DialogResult.OK}
        End Select

        ' Buttons left without a result stay hidden, and the flow panel closes up behind them.
        Dim arrButtons() As Button = {btnButton1, btnButton2, btnButton3}
        For i As Integer = 0 To arrButtons.Length - 1
            arrButtons(i).Visible = (i < arrResults.Length)
            If i < arrResults.Length Then
                arrButtons(i).DialogResult = arrResults(i)
                arrButtons(i).Text = arrResults(i).ToString
            End If
        Next

        ' Enter presses the first button and Esc the last one shown.
        Me.AcceptButton = btnButton1
        Me.CancelButton = arrButtons(arrResults.Length - 1)

    End Sub

End Class
