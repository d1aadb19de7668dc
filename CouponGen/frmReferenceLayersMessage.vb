' Shows a help form whose labels are filled on load with reference-plane guidance text taken from
' a localized resource assembly. The two fields load that assembly and build a resource manager
' when the form is constructed, and the Load handler then reads them. The handler styles the
' labels, builds each label's text from resource keys plus newlines and indentation, and assigns
' it.
Imports System.Reflection
Public Class frmReferenceLayersMessage

    ''' <summary>
    ''' Field initializers run at construction, so if the LocalizationResource assembly cannot be
    ''' found, creating the form throws before Load runs.
    ''' </summary>
    Private _myResources As Reflection.Assembly = Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' GetString resolves keys against the current UI culture; a missing key yields Nothing, which
    ''' the &amp; joins below treat as empty text.
    ''' </summary>
    Private _locStringResource As Resources.ResourceManager = _
        New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    Private Sub frmReferenceLayersMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set the appearance of the label.
        Me.Label123.BackColor = Color.White
        Me.Label4A.BackColor = Color.White
        Me.Label4B.BackColor = Color.White
        Me.Label5A.BackColor = Color.White
        Me.Label5B.BackColor = Color.White
        Me.Label6A.BackColor = Color.White
        Me.Label6BC.BackColor = Color.White

        Me.Label123.Font = New Font("Arial", 11)
        ' Only the A labels are bold; Label123 is regular Arial 11, and the other labels keep the
        ' font they already have.
        Me.Label4A.Font = New Font("Arial", 11, FontStyle.Bold)
        Me.Label5A.Font = New Font("Arial", 11, FontStyle.Bold)
        Me.Label6A.Font = New Font("Arial", 11, FontStyle.Bold)
        
        ' Set the string to be displayed in the Label control.

        Dim strIndent$ = "    "
        Dim str123_ = ""
        Dim str4A_ = ""
        Dim str4B_ = ""
        Dim str4C_ = ""
        Dim str5A_ = ""
        Dim str5B_ = ""
        Dim str5C_ = ""
        Dim str6A_ = ""
        Dim str6BC_ = ""

        ' All three opening paragraphs share Label123, each followed by a blank line (two
        ' newlines).
        str123_ = str123_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_1") & vbNewLine & vbNewLine
        str123_ = str123_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_2") & vbNewLine & vbNewLine
        str123_ = str123_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_3") & vbNewLine & vbNewLine

        ' The A lines end with one newline so they sit right above their B and C lines, which end
        ' with a blank line.
        str4A_ = str4A_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_4A") & vbNewLine
        ' Only the B and C example lines get the four-space strIndent$ indent.
        str4B_ = str4B_ & strIndent$ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_4B") & vbNewLine & vbNewLine
        str4C_ = str4C_ & strIndent$ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_4C") & vbNewLine & vbNewLine
        str5A_ = str5A_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_5A") & vbNewLine
        str5B_ = str5B_ & strIndent$ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_5B") & vbNewLine & vbNewLine
        str5C_ = str5C_ & strIndent$ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_5C") & vbNewLine & vbNewLine
        str6A_ = str6A_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_6A") & vbNewLine
        ' 6B and 6C share one label, are not indented, and are each followed by a blank line.
        str6BC_ = str6BC_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_6B") & vbNewLine & vbNewLine
        str6BC_ = str6BC_ & _locStringResource.GetString("STR_REFERENCE_PLANES_INFO_PART_6C") & vbNewLine & vbNewLine

        Me.Label123.Text = str123_
        Me.Label4A.Text = str4A_
        Me.Label4B.Text = str4B_
        Me.Label4C.Text = str4C_
        Me.Label5A.Text = str5A_
        Me.Label5B.Text = str5B_
        Me.Label5C.Text = str5C_
        Me.Label6A.Text = str6A_
        Me.Label6BC.Text = str6BC_
    End Sub

    Private Sub Label5A_Click(sender As Object, e As EventArgs) Handles Label5A.Click

    End Sub
End Class
