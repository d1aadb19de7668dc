#Region "Imports Directives"
Imports System.Math
Imports CouponEngine
Imports StringTools
Imports System.Drawing.Drawing2D
Imports ApplicationSettings

#End Region

''' <summary>
''' This class maintains the settings required to configure a coupon.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Member Variables"
    'The mainform that calls this modeless dialog.
    Private ReadOnly _frmMainRef As frmMain

    ''' <summary>
    ''' ReadOnly fixes which surface object is referenced once the constructor finishes. The
    ''' referenced object's own state can still change.
    ''' </summary>
    Private ReadOnly _gfxSurface As CMainGraphicsSurface

    'A reference to the coupon engine object.
    Private ReadOnly _CEngineRef As CCouponEngine
    ''' <summary>
    ''' Like every Boolean field here, this reads False until code sets it.
    ''' </summary>
    Private _blnIsOpen As Boolean

    ''' <summary>
    ''' Setting Checked, SelectedIndex or similar from code raises CheckedChanged or
    ''' SelectedIndexChanged just as a user edit does, so any handler on these controls also runs
    ''' while values are being filled in from code.
    ''' </summary>
    Private _blnCombo_CheckBox_Radio_InitMode As Boolean

    'A reference to the application settings object.
    Private ReadOnly _regApplicationSettings As CApplicationSettings

    'A reference to the structures main object.
    Private ReadOnly _impedanceStructuresRef As ControlledImpedanceStructures.CStructuresMain

    'Change Mouse Cursor on mouse-down / drag over fields to a special scrubbing icon 
    Private Cursor_ScrubberHand As Cursor

    Private _blnIsScrubbing As Boolean
    Private _Mouse_Scrub_StartValX As Integer
    ''' <summary>
    ''' Declared Single, unlike the Integer start position above it, so it keeps fractional
    ''' positions. Subtracting _Mouse_Scrub_StartValX from it widens the result to Single.
    ''' </summary>
    Private _sngPrevious_MouseX_Value As Single
    ''' <summary>
    ''' Every limit starts at zero, which makes each range the single point 0 until both ends are
    ''' assigned.
    ''' </summary>
    Private _sngProperty_MIN_INCH As Single
    Private _sngProperty_MAX_INCH As Single

    Private _sngProperty_MIN_DEGREE As Single
    Private _sngProperty_MAX_DEGREE As Single

    ''' <summary>
    ''' Integer, unlike the inch and degree limits, so a unitless range cannot carry fractions. A
    ''' Single compared against these limits widens the Integer instead of truncating itself.
    ''' </summary>
    Private _intProperty_MIN_UNITLESS As Integer
    Private _intProperty_MAX_UNITLESS As Integer

    Private _blnFineIncrement As Boolean
    Private _blnIsAngle As Boolean

    ''' <summary>
    ''' The start value is kept in both Single and Integer form, matching the Single inch and degree
    ''' limits and the Integer unitless limits.
    ''' </summary>
    Private _sngPropertyStartValue As Single
    Private _intPropertyStartValue As Integer

    ''' <summary>
    ''' Holds Color.Empty until assigned. Assigning Color.Empty to a control's BackColor returns it
    ''' to its inherited default instead of painting a colour.
    ''' </summary>
    Private _clrTextBoxHighlightColor As System.Drawing.Color

    ''' <summary>
    ''' Holds a reference to one of this form's own text boxes, not a copy. It stays Nothing until
    ''' first assigned, so using its members before then throws a NullReferenceException.
    ''' </summary>
    Private _CurrentTextBox_Scrubbed As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both tab names start as Nothing. The VB = operator treats Nothing and an empty string as
    ''' equal, but calling a String method on Nothing throws.
    ''' </summary>
    Private _CurrentSelectedTabName As String
    Private _PreviousTabName As String

#End Region
End Class
