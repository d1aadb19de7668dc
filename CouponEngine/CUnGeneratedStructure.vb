''' <summary>
''' Records one structure that could not be generated, with its index, ID, name, layer and a reason
''' code, and turns that code into a localized message. The values are fixed by the constructor and
''' exposed read-only; the message comes from a resource manager built over a separately loaded
''' resource assembly each time an instance is created.
''' </summary>
Public Class CUnGeneratedStructure

    Public ReadOnly Property StructureIndex() As Integer
        Get
            Return _intStructureIndex
        End Get
    End Property

    Public ReadOnly Property StructureID() As Integer
        Get
            Return _intStructureID
        End Get
    End Property

    Public ReadOnly Property StructureName() As String
        Get
            Return _strStructureName
        End Get
    End Property

    Public ReadOnly Property Layer() As Integer
        Get
            Return _intStructureLayer
        End Get
    End Property

    Public ReadOnly Property Ungenerated_Code() As eUnGeneratedReasonCode
        Get
            Return _eUngenerated_Code
        End Get
    End Property

    ''' <summary>
    ''' Every field is set here, and nothing in the class writes them afterward, so an instance
    ''' keeps these values for its lifetime.
    ''' </summary>
    Public Sub New(ByVal pintStructureIndex As Integer, ByVal pintStructureID As Integer, ByVal pstrStructureName As String, ByVal pintLayer As Integer, ByVal peUngeneratedCode As eUnGeneratedReasonCode)
        _intStructureIndex = pintStructureIndex
        _intStructureID = pintStructureID
        _strStructureName = pstrStructureName
        _intStructureLayer = pintLayer
        _eUngenerated_Code = peUngeneratedCode

    End Sub

    ''' <summary>
    ''' Maps each reason code to its resource key and looks the text up for the current UI culture;
    ''' a code not listed, such as a number cast into the enum from outside its members, yields the
    ''' literal "Unknown". If a key is absent from the resources, GetString returns Nothing rather
    ''' than throwing.
    ''' </summary>
    Public Function GetUngenerated_Reason() As String

        Dim strReason As String = ""

        Select Case _eUngenerated_Code
            Case eUnGeneratedReasonCode.LayerNotCorrectType
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_LAYER_TYPE_INCORRECT")
            Case eUnGeneratedReasonCode.NoSpaceOrPadAvailable
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_NO_SPACE_AVAILABLE")
            Case eUnGeneratedReasonCode.StructureUnsupportedForStyle
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_UNSUPPORTED_STRUCTURE")
            Case eUnGeneratedReasonCode.SurfaceStructureNotSupportedForStyle
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_SURFACE_STRUCTURES_NOT_ALLOWED_FOR_THIS_STYLE")
            Case eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_OR_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYLE")
            Case eUnGeneratedReasonCode.OnlyStandard_SE_StructuresForThisStyle
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_STRUCTURES_ALLOWED_FOR_THIS_STYLE")
            Case eUnGeneratedReasonCode.OnlyStandard_Diff_StructuresForThisStyle
                strReason = _locErrorStringResource.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYLE")
            Case Else
                strReason = "Unknown"
        End Select

        Return strReason

    End Function

#Region "Member Variables"
    Private _intStructureIndex As Integer
    Private _intStructureID As Integer
    Private _strStructureName As String
    Private _intStructureLayer As Integer
    Private _eUngenerated_Code As eUnGeneratedReasonCode

    'The DLL resource files.
    Private ReadOnly _myResources As Reflection.Assembly = Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' This and the assembly load above run as field initializers for every new instance before the
    ''' constructor body, so each object loads the assembly and creates its own ResourceManager; if
    ''' the assembly cannot be found, construction fails with an exception.
    ''' </summary>
    Private ReadOnly _locErrorStringResource As Resources.ResourceManager = New Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)

#End Region

#Region "Reason Codes"

    ''' <summary>
    ''' Codes are spaced in steps of ten; NoSpaceOrPadAvailable is 0, the enum's default value, so a
    ''' code field left unset reads as that reason.
    ''' </summary>
    Public Enum eUnGeneratedReasonCode As Integer
        NoSpaceOrPadAvailable = 0
        LayerNotCorrectType = 10
        StructureUnsupportedForStyle = 20
        SurfaceStructureNotSupportedForStyle = 30
        OnlyStandard_SE_and_Diff_StructuresForThisStyle = 40
        OnlyStandard_SE_StructuresForThisStyle = 50
        OnlyStandard_Diff_StructuresForThisStyle = 60
    End Enum


#End Region

End Class
