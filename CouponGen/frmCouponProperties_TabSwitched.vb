' Shows a message supplied by the caller and lets the user pick coupon style 2 or style 3 on a
' shared coupon engine, closing the dialog after either pick. SetCouponEngineRef must be called
' before a style button is clicked, and Message must be set before the form loads.
Option Explicit On
Option Strict On
Imports CouponEngine

Public Class frmCouponProperties_TabSwitched

    Private _strMessage As String = ""
    Private _cEngine_Ref As CCouponEngine

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub SetCouponEngineRef(ByRef ce As CCouponEngine)
        _cEngine_Ref = ce
    End Sub

    ''' <summary>
    ''' The value is read only once, in Load, so setting it after the form is shown leaves the label
    ''' unchanged.
    ''' </summary>
    WriteOnly Property Message() As String
        Set(ByVal Value As String)
            _strMessage = Value
        End Set
    End Property


    Private Sub btn_Style2_Click(sender As Object, e As EventArgs) Handles btn_Style2.Click
        _cEngine_Ref.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2
        ' Closing through the window frame instead of a style button leaves the engine's style as
        ' it was.
        Me.Close()
    End Sub

    Private Sub btn_Style3_Click(sender As Object, e As EventArgs) Handles btn_Style3.Click
        _cEngine_Ref.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE3
        Me.Close()
    End Sub

    Private Sub frmCouponProperties_TabSwitched_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Label_Message.Text = _strMessage

    End Sub
End Class
