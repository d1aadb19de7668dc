Imports System.Drawing.Drawing2D
Imports SI_ImageControl_DLL.MConstants

''' <summary>
''' <para>
''' Simple User Control library to provide high level of abstraction for creating, drawing and managing circuit board cross-section images. 
''' </para>
''' <para>
''' The SI_ImageControl library implements an user control for rendering of circuit board cross-sections.
''' </para>
''' </summary>
''' <remarks>
''' As an user control, it handles its own paint events, however, it requires an initialization step, that must be done via code (VB or similar)
'''   that specifies the image attributes and defines what image will be painted.</remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SI_ImageControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lnklblPolarDotCom As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Private variable (holds a Collection of Construction structures each with a structure name and number).
    ''' </summary>
    ''' <remarks></remarks>
    Private _structuresMasterArrayList As ArrayList = New Collections.ArrayList

    Private Const _intMIN_BROADSIDE_SUBSTRATES As Integer = 2 'This constant defines the minimum number of substrates to include between any two (side by side) traces.
    Private Const _intMAX_BROADSIDE_SUBSTRATES As Integer = 3 'This constant defines the maximum number of substrates to include between any two (side by side) traces.
    Private Const _intMIN_SUBSTRATESBELOWTRACE As Integer = 1 'This constant defines the minimum number of substrates to include below (under) any broadside trace.
    Private Const _intMAX_SUBSTRATESBELOWTRACE As Integer = 3 'This constant defines the maximum number of substrates to include below (under) any broadside trace.
    Private Const _intMIN_SUBSTRATESABOVETRACE As Integer = 0 'This constant defines the minimum number of substrates to include above (over) any broadside trace.
    Private Const _intMAX_SUBSTRATESABOVETRACE As Integer = 3 'This constant defines the maximum number of substrates to include above (over) any broadside trace.

    Private Const _intSINGLE_ENDED_TRACES As Integer = 1 'Identifies single-ended traces.
    Private Const _intDIFFERENTIAL_TRACES As Integer = 2 'Identifies differential traces.

#Region " Image Properties"
    Private _CurrentDrawnStructure As CStructure
    Private _currentStructureName As String
    Private _blnCurrentStructureMirrorState As Boolean
    Private _blnCurrentStructureWireframeState As Boolean
    Private _blnCurrentStructureShowParameterState As Boolean
    Private _blnCurrentStructureLowerGNDHatchingState As Boolean
    Private _blnCurrentStructureUpperGNDHatchingState As Boolean

    ''' <summary>
    ''' Read Only property.  
    ''' It returns a reference to a collection of Constuction Structures (implemented as ArrayList) that includes every Construction Structure available to the library.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>It is usually read-from (not written to) by a consumer app.</remarks>
    Public ReadOnly Property StructuresMasterArrayList() As ArrayList
        Get
            ' This returns the live list, not a copy, so a consumer that edits it also changes
            ' what GetStructureNumber_From_Name finds.
            Return _structuresMasterArrayList
        End Get
    End Property

    ''' <summary>
    ''' Read only property.
    ''' It provides the user of the User Control with the ability to request the structure currently being drawn on the screen.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>It is usually read-from (not written to) by a consumer app.</remarks>
    Public ReadOnly Property CurrentDrawnStructure() As String
        Get
            ' This throws a NullReferenceException while no structure has been assigned to
            ' _CurrentDrawnStructure.
            CurrentDrawnStructure = _CurrentDrawnStructure.StructureName
        End Get
    End Property

#End Region

#Region "Image Methods Public/Friend/Protected"

    ''' <summary>
    ''' Default constructor.
    ''' Initializes the User Control into its canvas, by:
    ''' - Calling the standard control initialization
    ''' - Reading a text file that includes values for the different construction structures available to the library
    ''' </summary>
    ''' <remarks>Automatically called when a structured instance of this class is created</remarks>
    Public Sub New()

        InitializeComponent()
        ' The list is filled in the constructor so that lookups work before the control is
        ' shown or its Load event runs.
        LoadStructuresMasterArray()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lnklblPolarDotCom = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lnklblPolarDotCom
        '
        Me.lnklblPolarDotCom.ActiveLinkColor = System.Drawing.Color.Blue
        Me.lnklblPolarDotCom.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lnklblPolarDotCom.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lnklblPolarDotCom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblPolarDotCom.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnklblPolarDotCom.LinkColor = System.Drawing.Color.Gray
        Me.lnklblPolarDotCom.Location = New System.Drawing.Point(284, 360)
        Me.lnklblPolarDotCom.Name = "lnklblPolarDotCom"
        Me.lnklblPolarDotCom.Size = New System.Drawing.Size(156, 16)
        Me.lnklblPolarDotCom.TabIndex = 1
        Me.lnklblPolarDotCom.TabStop = True
        Me.lnklblPolarDotCom.Text = "www.instrument-maker.example"
        Me.lnklblPolarDotCom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnklblPolarDotCom.Visible = False
        '
        'SI_ImageControl
        '
        Me.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Controls.Add(Me.lnklblPolarDotCom)
        Me.Name = "SI_ImageControl"
        Me.Size = New System.Drawing.Size(704, 396)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' <para>
    ''' Catches the event related to the actual loading of the control, before making the control visible. 
    ''' We perform the following during the load:</para>
    '''<para> - Set the double-buffering flag.</para>
    '''<para> - Set the All-Painting-In-Windows-Paint flag.</para>
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SI_ImageControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Together with AllPaintingInWmPaint, this keeps each repaint to a single buffered
        ' pass, which reduces flicker.
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

    End Sub

    ''' <summary>
    ''' <para>
    ''' Loads a number of text values for the different construction structures available to the library.  
    ''' It is implemented as an embedded text file.
    ''' </para>
    ''' <remarks>Not publicly available and never invoked directly by a consumer app.</remarks></summary>
    Private Sub LoadStructuresMasterArray()

        ' The resource name must match the embedded file's manifest name exactly, space
        ' included. If it does not, the stream is Nothing, the StreamReader constructor
        ' throws, and the control cannot be created.
        Using file As New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("SI_ImageControl_DLL.Structure Numbers.txt"))
        Dim stringArray() As String
        Dim structureNameNumber As StructureNameNumber

        ' Loading replaces the list instead of appending to it, so a second call cannot
        ' duplicate entries.
        _structuresMasterArrayList = New Collections.ArrayList

        Do While file.Peek >= 0

            stringArray = Split(file.ReadLine(), "|")

            ' Lines whose first field is not numeric, such as headers or blank lines, are
            ' skipped. A numeric line must contain at least one "|", or reading the name field
            ' throws.
            If IsNumeric(stringArray(0)) Then
                ' For the line "12 | Edge Coupled", Number becomes 12 and Name becomes "Edge
                ' Coupled". Fields after the second are ignored, and a number outside the
                ' Integer range throws.
                structureNameNumber.Number = CInt(stringArray(0))
                structureNameNumber.Name = Trim((stringArray(1)))
                _structuresMasterArrayList.Add(structureNameNumber)
            End If
        Loop
        End Using

    End Sub

    Public Function GetStructureNumber_From_Name(ByVal pstrStructureName As String) As Integer

        Dim lintCounter As Integer
        Dim lstructureNameNumber As StructureNameNumber

        ' Returns 0 when no name matches, so callers must not treat 0 as a valid structure
        ' number.
        GetStructureNumber_From_Name = 0

        For lintCounter = 0 To _structuresMasterArrayList.Count - 1

            lstructureNameNumber = _structuresMasterArrayList.Item(lintCounter)

            ' Names were trimmed at load, so the caller must pass the name without surrounding
            ' spaces. With duplicate names, the first entry in file order wins.
            If lstructureNameNumber.Name.ToString() = pstrStructureName Then

                GetStructureNumber_From_Name = lstructureNameNumber.Number
                Exit For

            End If

        Next

    End Function

#End Region

End Class
