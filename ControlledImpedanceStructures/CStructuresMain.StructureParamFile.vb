' Saves and restores the parameters of each controlled-impedance structure in an XML file in the
' user's roaming application data folder. ReadStructureParamFile first creates the file with
' SaveStructureParamFile if it is missing. It then reads the file node by node, holding each
' structure's values in locals. At each closing STRUCTURE tag it passes them to
' UpdateStructureParamValues, which finds the entry by number and uses ConvertValueUnits to
' convert lengths from the file's units to the caller's. Saving always writes lengths in inches.
' After a read of a file whose version differs from the current one, names are reloaded by
' structure number.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports Metrics.CUnits
Imports ApplicationSettings
Imports System.Globalization.CultureInfo

Partial Public Class CStructuresMain
    '========================================================================================
    '   Module-Level Constants
    '========================================================================================

    '========================================================================================
    '   Module-Level Properties and Variables
    '========================================================================================

    '========================================================================================
    '   Class Methods
    '========================================================================================
    Public Sub ReadStructureParamFile(ByVal Current_Units As eUNITS)
        ' No initial value is given, so if no recognised UNITS tag appears before a STRUCTURE
        ' closes, the enum's default member is used as the source unit.
        Dim FileUnits As eUNITS
        Dim strFilename As String
        Dim bolIsOldVersion As Boolean
        ' These locals live for the whole read and are not reset between structures, so a tag
        ' missing from one STRUCTURE element carries over the value read for the previous
        ' structure, or zero for the first one.
        Dim sngW1, sngW2, sngS1, sngG1, sngG2, sngD1, sngT1, sngO1 As Single
        Dim sngLoss_ViaHole_Size As Single
        Dim sngLoss_SET2SEIL_TraceSeparation As Single
        Dim sngLoss_Tracewidth_ProbeExit As Single
        Dim sngLoss_Tracewidth_LeadIn As Single
        Dim sngLoss_SignalPad_Size As Single
        Dim sngLoss_AntiPad_Additional As Single
        Dim strName As String
        Dim intNumber As Integer
        Dim sngTargetImp As Single
        Dim sngTargetTol As Single

        ' The folder and file name are simply joined, so the folder constant must already end with
        ' a path separator.
        strFilename = _strUSER_APPDATA_ROAMING_CGEN_PATH & _strDEFAULTSTRUCTURE_PARAM_FILENAME 'Save to Roaming appdata

        bolIsOldVersion = False


        'Read Structure Param File
        If (File.Exists(strFilename) = False) Then
            'File Does not exists. Create it
            SaveStructureParamFile(strFilename, Current_Units)
        End If

        ' The reader is created before the Try, so a failure to open the file goes to the caller
        ' instead of to the Catch below.
        Dim tReader As New XmlTextReader(strFilename)
        strName = ""
        Try
            ' Whitespace nodes are dropped so that the single Read after a start tag lands
            ' directly on that tag's text.
            tReader.WhitespaceHandling = WhitespaceHandling.None
            ' A file containing a DOCTYPE throws here on Read, and the Catch ends the load.
            tReader.DtdProcessing = DtdProcessing.Prohibit
            'Loop through the xml doc
            While tReader.Read
                ' Each value handler below calls ReadContentAs*, which consumes the text and
                ' leaves the reader on the closing tag of that value. The loop's next Read steps
                ' past it, so only closing tags of containers such as STRUCTURE reach the ElseIf
                ' branches.
                If tReader.NodeType <> XmlNodeType.EndElement Then 'The node is not an end element.
                    Select Case tReader.Name
                        Case "FILE_VERSION"
                            tReader.Read() 'Read the value of the xml tag
                            Dim strTagValue As String = tReader.ReadContentAsString
                            ' New Version throws on text that is not a dotted version number, and
                            ' the Catch then ends the whole load.
                            Dim verFile As New Version(strTagValue)
                            ' An older or a newer file both set the flag. Only an exact match
                            ' clears it, so any mismatch reloads the names after a successful
                            ' read.
                            Select Case verFile.CompareTo(_CURRENT_STRUCTURES_PARAM_FILE_VERSION)

                                Case Is < 0 'strTagValue is older than _CURRENT_STRUCTURES_PARAM_FILE_VERSION
                                    bolIsOldVersion = True
                                    'If Targetimpedance and Targettolerance is not in the structure param svf file
                                    'It means that it is an older version...
                                    'so, if one is missing, flag the bolIsOldVersion bool to True and A read the file
                                    'will not be in error and will add missing tags defaulted at 0.

                                Case Is > 0 'strTagValue is newer than _CURRENT_STRUCTURES_PARAM_FILE_VERSION
                                    bolIsOldVersion = True
                                    'This is to take into account if a future version changes the number and placement of element

                                Case 0 'strTagValue is same as _CURRENT_STRUCTURES_PARAM_FILE_VERSION
                                    bolIsOldVersion = False
                            End Select
                        Case "UNITS"
                            tReader.Read() 'Read the value of the xml tag
                            Dim strTagValue As String = tReader.ReadContentAsString
                            ' The accepted strings match the enum member names, so the INCH
                            ' written by SaveStructureParamFile maps back to eUNITS.INCH. Any
                            ' other text leaves FileUnits unchanged.
                            Select Case strTagValue
                                Case "MICRON"
                                    FileUnits = eUNITS.MICRONS
                                Case "THOU"
                                    FileUnits = eUNITS.MILS
                                Case "MILLIMETER"
                                    FileUnits = eUNITS.MM
                                Case "INCH"
                                    FileUnits = eUNITS.INCH
                                Case "PIXEL"
                                    FileUnits = eUNITS.PIXEL
                            End Select
                        ' The opening tag does nothing. Values collect in the locals until the
                        ' matching closing tag is reached.
                        Case "STRUCTURE"

                        Case "STRUCTURE_NAME"
                            tReader.Read() 'Read the value of the xml tag
                            strName = tReader.ReadContentAsString

                        Case "STRUCTURE_NUMBER"
                            tReader.Read() 'Read the value of the xml tag
                            ' ReadContentAsInt throws on non-integer text, and the Catch aborts
                            ' the remaining structures.
                            intNumber = tReader.ReadContentAsInt

                        Case "PARAM_W1"
                            tReader.Read() 'Read the value of the xml tag
                            ' ReadContentAsDecimal parses by XML number rules, independent of the
                            ' current culture, which matches the InvariantCulture text written by
                            ' the save. The Decimal is then narrowed to Single.
                            sngW1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_W2"
                            tReader.Read() 'Read the value of the xml tag
                            sngW2 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_S1"
                            tReader.Read() 'Read the value of the xml tag
                            sngS1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_G1"
                            tReader.Read() 'Read the value of the xml tag
                            sngG1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_G2"
                            tReader.Read() 'Read the value of the xml tag
                            sngG2 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_D1"
                            tReader.Read() 'Read the value of the xml tag
                            sngD1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_T1"
                            tReader.Read() 'Read the value of the xml tag
                            sngT1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_O1"
                            tReader.Read() 'Read the value of the xml tag
                            sngO1 = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "TARGET_IMP"
                            tReader.Read() 'Read the value of the xml tag
                            ' Target impedance is stored as read. It is not a length, so no unit
                            ' conversion applies.
                            sngTargetImp = System.Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "TARGET_TOL"
                            tReader.Read() 'Read the value of the xml tag
                            sngTargetTol = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_Tracewidth_ProbeExit = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_TRACE_WIDTH_LEAD_IN"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_Tracewidth_LeadIn = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_SET2SEIL_TRACE_SEPARATION"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_SET2SEIL_TraceSeparation = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_SIGNAL_PAD_SIZE"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_SignalPad_Size = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_AntiPad_Additional = Convert.ToSingle(tReader.ReadContentAsDecimal)

                        Case "PARAM_LOSS_VIA_HOLE_SIZE"
                            tReader.Read() 'Read the value of the xml tag
                            sngLoss_ViaHole_Size = Convert.ToSingle(tReader.ReadContentAsDecimal)

                    End Select 'tReader.Name
                ElseIf tReader.NodeType = XmlNodeType.EndElement And tReader.Name = "STRUCTURE" Then 'The node is an end element. "</>"
                    ' The closing STRUCTURE tag is the point where one complete set of values is
                    ' applied. Values for a structure number not in the collection are discarded
                    ' inside the call.
                    UpdateStructureParamValues(FileUnits, Current_Units, strName, intNumber, sngW1, sngW2, sngS1, _
                                                sngG1, sngG2, sngD1, sngT1, sngO1, sngTargetImp, _
                                                sngTargetTol, sngLoss_Tracewidth_ProbeExit, sngLoss_Tracewidth_LeadIn, _
                                                sngLoss_SET2SEIL_TraceSeparation, sngLoss_SignalPad_Size, sngLoss_AntiPad_Additional, sngLoss_ViaHole_Size)
                ElseIf tReader.NodeType = XmlNodeType.EndElement And tReader.Name = "STRUCTURE_PARAM_FILE" Then
                    ' The root's closing tag stops the loop, so anything after it in the file is
                    ' never read.
                    Exit While
                End If
            End While
            ' This is the success path. The Catch closes the reader on failure.
            tReader.Close()
            ' This runs only when the loop completes. An exception skips the name refresh.
            If bolIsOldVersion = True Then
                UpdateVersionStructureParamValues()
            End If

        Catch err As Exception
            ' All exceptions are swallowed. Structures applied before the failure keep their new
            ' values, later ones keep what they had, and the caller is not told.
            If tReader IsNot Nothing Then
                tReader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites every entry's name with the one looked up by its number, replacing any name just
    ''' read from the file.
    ''' </summary>
    Private Sub UpdateVersionStructureParamValues()
        'So far, only the names were missing from the structure param svf file
        Dim strName As String
        For idx As Integer = 0 To StructuresMasterColl.Count - 1
            strName = GetMasterStructureNameByNumber(StructuresMasterColl(idx).Structure_Number)
            StructuresMasterColl(idx).Structure_Name = strName
        Next idx
    End Sub
    Sub UpdateStructureParamValues(ByVal fileUnits As eUNITS, ByVal Current_Units As eUNITS, _
                                 ByVal strName As String, ByVal intNumber As Integer, _
                                 ByVal sngW1 As Single, ByVal sngW2 As Single, ByVal sngS1 As Single, _
                                 ByVal sngG1 As Single, ByVal sngG2 As Single, ByVal sngD1 As Single, _
                                 ByVal sngT1 As Single, ByVal sngO1 As Single, ByVal sngTargetImp As Single, _
                                 ByVal sngTargetTol As Single, ByVal sngLoss_Tracewidth_ProbeExit As Single, _
                                 ByVal sngLoss_Tracewidth_LeadIn As Single, ByVal sngLoss_SET2SEIL_TraceSeparation As Single, _
                                 ByVal sngLoss_SignalPad_Size As Single, ByVal sngLoss_AntiPad_Additional As Single, ByVal sngLoss_ViaHole_Size As Single)


        Dim intIndex As Integer = -1
        ' Matches on Structure_Number and stops at the first hit. intIndex starts at -1 and keeps
        ' that value when no entry has this number, in which case nothing is updated.
        For idx As Integer = 0 To StructuresMasterColl.Count - 1 Step 1
            If intNumber = StructuresMasterColl(idx).Structure_Number Then
                intIndex = idx
                Exit For
            End If
        Next
        If intIndex < 0 Then Exit Sub
        ' The number is written back unchanged, because the entry was chosen by matching it.
        StructuresMasterColl(intIndex).Structure_Name = strName
        StructuresMasterColl(intIndex).Structure_Number = intNumber
        ' Each geometry length is converted from the file's units to the caller's units. Zero
        ' converts to zero, so a missing tag still sets the field.
        StructuresMasterColl(intIndex).Structure_W1 = ConvertValueUnits(sngW1, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_W2 = ConvertValueUnits(sngW2, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_S1 = ConvertValueUnits(sngS1, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_G1 = ConvertValueUnits(sngG1, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_G2 = ConvertValueUnits(sngG2, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_D1 = ConvertValueUnits(sngD1, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_T1 = ConvertValueUnits(sngT1, fileUnits, Current_Units)
        StructuresMasterColl(intIndex).Structure_O1 = ConvertValueUnits(sngO1, fileUnits, Current_Units)


        ' Target impedance and tolerance are stored unconverted, matching the save, which writes
        ' them without conversion.
        StructuresMasterColl(intIndex).TargetImpedance = sngTargetImp
        StructuresMasterColl(intIndex).TargetTolerance = sngTargetTol

        ' Loss parameters overwrite the entry only when positive. A zero, including the default
        ' for a tag that never appeared in the file, or a negative value leaves the existing
        ' setting in place.
        If sngLoss_Tracewidth_ProbeExit > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_Trace_Width_Probe_Exit = ConvertValueUnits(sngLoss_Tracewidth_ProbeExit, fileUnits, Current_Units)
        If sngLoss_Tracewidth_LeadIn > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_Trace_Width_Lead_In = ConvertValueUnits(sngLoss_Tracewidth_LeadIn, fileUnits, Current_Units)
        If sngLoss_SET2SEIL_TraceSeparation > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_SET2SEIL_Trace_Separation = ConvertValueUnits(sngLoss_SET2SEIL_TraceSeparation, fileUnits, Current_Units)
        If sngLoss_SignalPad_Size > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_Signal_Pad_Size = ConvertValueUnits(sngLoss_SignalPad_Size, fileUnits, Current_Units)
        If sngLoss_AntiPad_Additional > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_AntiPad_Additional_Size = ConvertValueUnits(sngLoss_AntiPad_Additional, fileUnits, Current_Units)
        If sngLoss_ViaHole_Size > 0.0 Then StructuresMasterColl(intIndex).Loss_Structure_Via_Hole_Size = ConvertValueUnits(sngLoss_ViaHole_Size, fileUnits, Current_Units)

    End Sub
    ''' <summary>
    ''' Divides by the source unit's multiplier to reach a common base, then multiplies by the
    ''' target unit's multiplier. If the source multiplier is a and the target multiplier is b, a
    ''' value v becomes v / a × b. When both units are the same it returns v, apart from Single
    ''' rounding. The parameter is passed by value, so the caller's variable is unchanged.
    ''' </summary>
    Public Function ConvertValueUnits(sngValue As Single, ByVal UnitFrom As eUNITS, ByVal UnitTo As eUNITS) As Single
        Dim sngMultiplier As Single
        ' A source unit with no matching case leaves the multiplier at zero. Single division by
        ' zero gives infinity, or NaN for a zero value, instead of an exception.
        Select Case UnitFrom
            Case eUNITS.INCH
                sngMultiplier = _sngMULTIPLIER_INCH
            Case eUNITS.MICRONS
                sngMultiplier = _sngMULTIPLIER_MICRON
            Case eUNITS.MM
                sngMultiplier = _sngMULTIPLIER_MILLIMETER
            Case eUNITS.MILS
                sngMultiplier = _sngMULTIPLIER_THOU_MILS
            Case eUNITS.PIXEL
                sngMultiplier = _sngMULTIPLIER_PIXEL
        End Select
        sngValue = sngValue / sngMultiplier

        ' The multiplier variable is reused here. If the target unit matches no case, it keeps the
        ' source multiplier and the original value comes back unchanged.
        Select Case UnitTo
            Case eUNITS.INCH
                sngMultiplier = _sngMULTIPLIER_INCH
            Case eUNITS.MICRONS
                sngMultiplier = _sngMULTIPLIER_MICRON
            Case eUNITS.MM
                sngMultiplier = _sngMULTIPLIER_MILLIMETER
            Case eUNITS.MILS
                sngMultiplier = _sngMULTIPLIER_THOU_MILS
            Case eUNITS.PIXEL
                sngMultiplier = _sngMULTIPLIER_PIXEL
        End Select
        sngValue = sngValue * sngMultiplier
        Return sngValue
    End Function
    ''' <summary>
    ''' Overwrites the file with every entry of _structuresMasterList. Lengths are converted from
    ''' a_CurrentUnits to inches, so the file is independent of the display units.
    ''' </summary>
    Public Sub SaveStructureParamFile(ByVal a_strFilename As String, ByVal a_CurrentUnits As eUNITS)

        ' A Nothing encoding makes XmlTextWriter write UTF-8. Creating the writer outside the Try
        ' means a bad path or missing folder throws to the caller.
        Dim tWriter As New XmlTextWriter(a_strFilename, Nothing)

        Try
            tWriter.WriteStartDocument()

            ' Indentation affects only layout. The reader drops whitespace, so the file's content
            ' is the same either way.
            tWriter.Formatting = Formatting.Indented

            'Write the start tag for PARAM_FILE
            tWriter.WriteStartElement("STRUCTURE_PARAM_FILE")

            'Write FILE_VERSION to doc
            tWriter.WriteStartElement("FILE_VERSION")
            ' The version is written as its dotted text so that New Version in the reader can
            ' parse it back for comparison.
            tWriter.WriteValue(_CURRENT_STRUCTURES_PARAM_FILE_VERSION.ToString)
            tWriter.WriteFullEndElement()

            'File is Always in inches
            tWriter.WriteStartElement("UNITS")
            ' Enum ToString writes the member name INCH, which is the string the reader maps back
            ' to eUNITS.INCH. This matches the conversions to inches below.
            tWriter.WriteValue(eUNITS.INCH.ToString)
            tWriter.WriteFullEndElement()

            Dim oStructure As CStructure
            ' Each entry produces one STRUCTURE element with a fixed set of child tags. The reader
            ' depends on the closing STRUCTURE tag to apply each set.
            For idx As Integer = 0 To _structuresMasterList.Count - 1
                oStructure = _structuresMasterList(idx)

                tWriter.WriteStartElement("STRUCTURE")

                tWriter.WriteStartElement("STRUCTURE_NAME")
                tWriter.WriteValue(oStructure.Structure_Name.ToString)
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("STRUCTURE_NUMBER")
                tWriter.WriteValue(oStructure.Structure_Number.ToString)
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_W1")
                ' The value is converted to inches and formatted with InvariantCulture, so a
                ' period is always the decimal separator. ReadContentAsDecimal needs this when the
                ' file is read back.
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_W1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_W2")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_W2, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_S1")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_S1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_G1")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_G1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_G2")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_G2, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_D1")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_D1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()


                tWriter.WriteStartElement("PARAM_T1")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_T1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_O1")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Structure_O1, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("TARGET_IMP")
                ' The target is written as stored, with no unit conversion, mirroring the reader.
                tWriter.WriteValue(oStructure.TargetImpedance.ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("TARGET_TOL")
                tWriter.WriteValue(oStructure.TargetTolerance.ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT")
                ' Loss lengths are converted to inches like the geometry values. The reader
                ' applies them back only when they are greater than zero.
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_Trace_Width_Probe_Exit, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_TRACE_WIDTH_LEAD_IN")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_Trace_Width_Lead_In, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_SET2SEIL_TRACE_SEPARATION")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_SET2SEIL_Trace_Separation, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_SIGNAL_PAD_SIZE")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_Signal_Pad_Size, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_AntiPad_Additional_Size, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_VIA_HOLE_SIZE")
                tWriter.WriteValue(ConvertValueUnits(oStructure.Loss_Structure_Via_Hole_Size, a_CurrentUnits, eUNITS.INCH).ToString(InvariantCulture))
                tWriter.WriteFullEndElement()

                ' The via hole layer tags are written with the default ToString. The reader's
                ' Select has no case for these two tags, so they are passed over when the file is
                ' loaded.
                tWriter.WriteStartElement("PARAM_LOSS_VIA_HOLE_LAYER_START")
                tWriter.WriteValue(oStructure.Loss_Structure_Via_Hole_Layer_Start.ToString)
                tWriter.WriteFullEndElement()

                tWriter.WriteStartElement("PARAM_LOSS_VIA_HOLE_LAYER_END")
                tWriter.WriteValue(oStructure.Loss_Structure_Via_Hole_Layer_End.ToString)
                tWriter.WriteFullEndElement()

                ' WriteFullEndElement closes the innermost open element, which here is the
                ' STRUCTURE started at the top of the loop.
                tWriter.WriteFullEndElement()

            Next idx

            'end the STRUCTURE_PARAM_FILE tag
            tWriter.WriteEndElement()

            'Write the XML to file and close the writer
            tWriter.WriteEndDocument()
            'write to file
            tWriter.Close()

        Catch err As Exception
            ' On any failure, whatever is buffered is flushed and the file is closed. The file may
            ' then end mid-document, and the exception does not reach the caller.
            If tWriter IsNot Nothing Then
                tWriter.Flush()
                tWriter.Close()
            End If
        End Try
    End Sub

End Class
