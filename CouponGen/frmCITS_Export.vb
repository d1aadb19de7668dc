' Exports the coupon's impedance structures as a tagged text file and hands that file to the
' CreateCitsFile.exe converter, which sits in the application folder. The OK handler copies the
' board header from the text boxes and asks for a save path. It writes the header and then one
' block of tag lines for each structure marked for generation, closes the file and runs the
' converter on it. The order of the blocks depends on the coupon style: INGUN uses launch-pad
' order taken from the engine's signal pads. Styles 2 and 3 can use the engine's grouped
' structure-type list, and every other case keeps the order of the shared structure list. The
' three writers produce identical blocks and differ only in how they pick the next structure.
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponEngine

Public Class frmCITS_Export

    Public Enum CitsUnits
        Feet
        Inches
        Metres
        Millimetres
        NanoSeconds
        PicoSeconds
    End Enum

    ''' <summary>
    ''' Coupon engine supplied by the caller; it provides the coupon style, the grouped
    ''' structure-type ID list, the signal pad list and the structure-index lookup used for
    ''' launch-pad order.
    ''' </summary>
    Dim _CEngineRef As CCouponEngine

    Dim _CITS_DefaultGlobalSettingsRef As ControlledImpedanceStructures.CCITS_GlobalSettings
    ''' <summary>
    ''' Board header that GetBoardDetails fills from the text boxes; it is written to the export
    ''' file before any structure block.
    ''' </summary>
    Dim _CITSBoard As New ControlledImpedanceStructures.CCITS_BoardData
    Dim _StructuresRef As List(Of ControlledImpedanceStructures.CStructure)
    ''' <summary>
    ''' Set once in the constructor, true only for coupon styles 2 and 3; the OK handler uses it to
    ''' decide whether the grouped writer may be used.
    ''' </summary>
    Dim _blnIsStyle2and3 As Boolean = False
    ''' <summary>
    ''' The resource assembly is loaded when the form is constructed, so if it cannot be found
    ''' Assembly.Load throws and the form is never created. Its strings supply the message shown
    ''' when the converter is missing.
    ''' </summary>
    Dim _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Dim _locStringResource As New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    ''' <summary>
    ''' Stores the caller's settings, structure list and engine by reference, so the writers read
    ''' the caller's live list rather than a snapshot. The grouping group box is enabled only for
    ''' styles 2 and 3, matching the flag that gates grouped output.
    ''' </summary>
    Sub New(ByRef cs As ControlledImpedanceStructures.CCITS_GlobalSettings, ByRef impstructsColl As List(Of ControlledImpedanceStructures.CStructure), ByRef pCE As CouponEngine.CCouponEngine)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CITS_DefaultGlobalSettingsRef = cs
        _StructuresRef = impstructsColl
        _CEngineRef = pCE

        If (_CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2) Or (_CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3) Then
            _blnIsStyle2and3 = True
            Me.GroupBox.Enabled = True
        Else
            _blnIsStyle2and3 = False
            Me.GroupBox.Enabled = False
        End If


    End Sub


    ''' <summary>
    ''' Runs the export in a fixed order: capture header, check the converter exists, ask for a
    ''' path, write the .txt file, flush and close it, run the converter, then close the form. If
    ''' the save dialog is cancelled, nothing is written and the form stays open.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' Runs before the converter check, so the header reflects the current text even if the
        ' export stops early.
        GetBoardDetails()

        Dim strFile As String = ""
        Dim strCITSFileExepathName As String = ""

        ' Application.StartupPath is the folder holding the running executable, so the converter
        ' must be installed beside it.
        strCITSFileExepathName = Application.StartupPath & "\CreateCitsFile.exe"

        If IO.File.Exists(strCITSFileExepathName) = False Then
            MsgBox(_locStringResource.GetString("STR_CREATE_CITS_IS_MISSING"))
            Exit Sub
        End If

        Dim saveFileDialog1 As New SaveFileDialog

        saveFileDialog1.Filter = "Text files (*.cif)|*.cif"
        saveFileDialog1.DefaultExt = "cif"
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            strFile = saveFileDialog1.FileName

            ' The file actually written is a .txt, not the chosen .cif. Every occurrence of the
            ' helper's result inside the path is replaced by that result plus ".txt". For example,
            ' if the helper turns C:\out\board.cif into C:\out\board, the result is
            ' C:\out\board.txt.
            strFile = strFile.Replace(StringTools.CStringFunctions.RemoveFileExtension(strFile), StringTools.CStringFunctions.RemoveFileExtension(strFile) & ".txt")
            ' Creates the file or overwrites an existing one. Because this happens before the Try,
            ' a failure to open the file is not handled by the Catch below.
            Dim swCits As New System.IO.StreamWriter(strFile)
            Dim ret As Integer = 0
            Try
                ' The board header goes first, so each structure block follows it in the file.
                _CITSBoard.WriteToFile(swCits)


                ' The INGUN coupon style always writes in launch-pad order, whatever radio button
                ' is checked.
                If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_INGUN Then
                    WriteStructureCITS_Test_LaunchPadPriorityMode_For_Ingun(swCits)
                Else
                    ' Styles other than 2 and 3 have no structure-type grouping, so they are
                    ' written in structure ID order.
                    If RadioButton_ID_Order.Checked Or Not _blnIsStyle2and3 Then
                        WriteStructureCITS_Test_LayerPriorityMode(swCits)
                    Else
                        ' Output follows the engine's grouped list of structure IDs rather than
                        ' the list order.
                        WriteStructureCITS_Test_LayerPriority_WithStructureTypeGrouping_Mode(swCits)
                    End If
                End If

                ' Flushing and closing before Shell ensures the converter sees the complete file
                ' and that the file handle is released.
                swCits.Flush()

                swCits.Close()

                ' The converter path and the text file path are each wrapped in quotes so paths
                ' with spaces stay single arguments. MinimizedNoFocus starts it minimized without focus.
                ' Wait is True with a 10000 ms timeout: Shell returns 0 if the converter ends
                ' within 10 seconds, or its process ID if it is still running.
                ret = Shell(Chr(34) & strCITSFileExepathName & Chr(34) & " " & Chr(34) & strFile & Chr(34), AppWinStyle.MinimizedNoFocus, True, 10000)

                ' The form closes once Shell returns, whether the converter finished or was still
                ' running.
                Me.Close()
            Catch ex As Exception
                ' On any error in writing or launching, the writer is released and the message
                ' shown, while the form stays open. A partly written .txt may remain on disk.
                swCits.Dispose()
                MsgBox(ex.Message, MsgBoxStyle.Information, "CITs Test")
            End Try


        End If

    End Sub


    ''' <summary>
    ''' Writes one block per structure with ToBeGenerated set, in the order of the shared list. Each
    ''' block holds Description, Layer, Impedance, Horizontal Units, Test From and Test To. Then
    ''' come type-specific lines, followed by Vertical, Tolerance Plus, Tolerance Minus, Test Method
    ''' and finally Commit Test. The other two writers repeat this body exactly, so any format
    ''' change must be made in all three.
    ''' </summary>
    Private Sub WriteStructureCITS_Test_LayerPriorityMode(ByRef sw As System.IO.StreamWriter)


        Dim aStructure As ControlledImpedanceStructures.CStructure

        For Each aStructure In _StructuresRef
            If aStructure.ToBeGenerated Then
                ' No space follows the Description tag, unlike the other tags. The structure ID is
                ' appended after two spaces in parentheses; for example, description "Edge" and ID
                ' 3 give "<Description>Edge  (3)".
                sw.WriteLine("<Description>" + aStructure.CITSTEST_StructureDescription.ToString() + "  (" & aStructure.Structure_ID & ")")
                sw.WriteLine("<Layer> " + aStructure.CITSTEST_SignalLayer.ToString())
                sw.WriteLine("<Impedance> " + aStructure.CITSTEST_Impedance.ToString())
                Dim strUnit As String = ""
                ' Maps the unit enum to the converter's spelling. An unmatched value leaves
                ' strUnit empty, so the line becomes "<Horizontal Units> " with no unit.
                Select Case aStructure.CITSTEST_Horizontal_Units
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.FEET
                        strUnit = "Feet"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.INCH
                        strUnit = "Inches"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.METRE
                        strUnit = "Metres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
                        strUnit = "Millimetres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
                        strUnit = "Nano-Seconds"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
                        strUnit = "PicoSeconds"

                End Select
                sw.WriteLine("<Horizontal Units> " + strUnit)
                sw.WriteLine("<Test From> " + aStructure.CITSTEST_Horizontal_TestFrom.ToString())
                sw.WriteLine("<Test To> " + aStructure.CITSTEST_Horizontal_TestTo.ToString())
                Dim strTestType As String = ""
                Dim strHorizTestMethod As String = ""

                ' Item1 of the returned tuple is the yes/no answer. A structure that is neither
                ' single-ended nor differential or broadside gets no Test Type, Channel Setup or
                ' Differential Unbalance line at all.
                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(aStructure.Structure_MainType).Item1 Then
                    strTestType = "Single Ended"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    ' Single-ended selections CH1 to CH4 become 1 to 4. Any other selection leaves
                    ' the Integer at 0, which is written as "<Channel Setup> 0".
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1
                            probeChannelSetup = 1
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH2
                            probeChannelSetup = 2
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3
                            probeChannelSetup = 3
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH4
                            probeChannelSetup = 4
                    End Select
                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())

                ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(aStructure.Structure_MainType).Item1 OrElse ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(aStructure.Structure_MainType) Then
                    strTestType = "Differential"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    ' Channel pairs are written as the two channel digits joined: CH1_AND_CH2
                    ' gives 12 and CH3_AND_CH4 gives 34. A single-channel selection on a
                    ' differential structure leaves 0.
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                            probeChannelSetup = 12
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                            probeChannelSetup = 34
                    End Select

                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())
                    ' Only differential and broadside blocks carry the unbalance warning limit.
                    sw.WriteLine("<Differential Unbalance> " + aStructure.CITSTEST_UnbalancedWarningLimit.ToString())

                End If

                sw.WriteLine("<Vertical> " + aStructure.CITSTEST_Vertical_OhmsPerDivision.ToString())
                sw.WriteLine("<Tolerance Plus> " + aStructure.CITSTEST_Tolerance_Plus.ToString())
                sw.WriteLine("<Tolerance Minus> " + aStructure.CITSTEST_Tolerance_Minus.ToString())

                ' A method other than Average or Absolute leaves the Test Method line with no
                ' value.
                Select Case aStructure.CITSTEST_Horizontal_TestMethod
                    Case eCITS_HORIZONTAL_TEST_METHOD.AVERAGE
                        strHorizTestMethod = "Average"
                    Case eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE
                        strHorizTestMethod = "Absolute"
                End Select
                sw.WriteLine("<Test Method> " & strHorizTestMethod)
                ' Commit Test ends each block, so every exported structure is terminated by this
                ' line.
                sw.WriteLine("<Commit Test> ")

            End If

        Next


    End Sub

    ''' <summary>
    ''' Walks the engine's grouped list of structure IDs and resolves each one with
    ''' GetStructureByID. IDs missing from that list are not written even if marked for generation,
    ''' and an ID listed twice is written twice. If an ID has no match, Nothing comes back and
    ''' reading ToBeGenerated throws, which ends up in the OK handler's Catch.
    ''' </summary>
    Private Sub WriteStructureCITS_Test_LayerPriority_WithStructureTypeGrouping_Mode(ByRef sw As System.IO.StreamWriter)

        Dim GroupedSructureTypesList As List(Of Integer) = _CEngineRef.Style2_3_GroupedStructureTypesList


        For Each intStructureID As Integer In GroupedSructureTypesList
            Dim aStructure As CStructure = GetStructureByID(intStructureID)
            If aStructure.ToBeGenerated Then
                sw.WriteLine("<Description>" + aStructure.CITSTEST_StructureDescription.ToString() + "  (" & aStructure.Structure_ID & ")")
                sw.WriteLine("<Layer> " + aStructure.CITSTEST_SignalLayer.ToString())
                sw.WriteLine("<Impedance> " + aStructure.CITSTEST_Impedance.ToString())
                Dim strUnit As String = ""
                Select Case aStructure.CITSTEST_Horizontal_Units
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.FEET
                        strUnit = "Feet"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.INCH
                        strUnit = "Inches"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.METRE
                        strUnit = "Metres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
                        strUnit = "Millimetres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
                        strUnit = "Nano-Seconds"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
                        strUnit = "PicoSeconds"


                End Select
                sw.WriteLine("<Horizontal Units> " + strUnit)
                sw.WriteLine("<Test From> " + aStructure.CITSTEST_Horizontal_TestFrom.ToString())
                sw.WriteLine("<Test To> " + aStructure.CITSTEST_Horizontal_TestTo.ToString())
                Dim strTestType As String = ""
                Dim strHorizTestMethod As String = ""

                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(aStructure.Structure_MainType).Item1 Then
                    strTestType = "Single Ended"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1
                            probeChannelSetup = 1
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH2
                            probeChannelSetup = 2
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3
                            probeChannelSetup = 3
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH4
                            probeChannelSetup = 4
                    End Select
                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())

                ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(aStructure.Structure_MainType).Item1 OrElse ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(aStructure.Structure_MainType) Then
                    strTestType = "Differential"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                            probeChannelSetup = 12
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                            probeChannelSetup = 34
                    End Select

                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())
                    sw.WriteLine("<Differential Unbalance> " + aStructure.CITSTEST_UnbalancedWarningLimit.ToString())

                End If

                sw.WriteLine("<Vertical> " + aStructure.CITSTEST_Vertical_OhmsPerDivision.ToString())
                sw.WriteLine("<Tolerance Plus> " + aStructure.CITSTEST_Tolerance_Plus.ToString())
                sw.WriteLine("<Tolerance Minus> " + aStructure.CITSTEST_Tolerance_Minus.ToString())

                Select Case aStructure.CITSTEST_Horizontal_TestMethod
                    Case eCITS_HORIZONTAL_TEST_METHOD.AVERAGE
                        strHorizTestMethod = "Average"
                    Case eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE
                        strHorizTestMethod = "Absolute"
                End Select
                sw.WriteLine("<Test Method> " & strHorizTestMethod)
                sw.WriteLine("<Commit Test> ")

            End If

        Next


    End Sub

    ''' <summary>
    ''' Linear search of the shared list that returns the first structure with the given ID, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetStructureByID(ByVal id As Integer) As CStructure
        Dim returnStructure As CStructure = Nothing
        Dim aStructure As CStructure
        For Each aStructure In _StructuresRef
            If aStructure.Structure_ID = id Then
                returnStructure = aStructure
                Exit For
            End If
        Next

        Return returnStructure
    End Function

    ''' <summary>
    ''' Writes blocks in the order of the indexes from GetLaunchSortOrderForStructures. Those
    ''' indexes come from the engine's used-structure lookup but are applied directly to
    ''' _StructuresRef, so the two must share positions. An out-of-range index throws into the OK
    ''' handler's Catch.
    ''' </summary>
    Private Sub WriteStructureCITS_Test_LaunchPadPriorityMode_For_Ingun(ByRef sw As System.IO.StreamWriter)

        Dim structureIndexLaunchPadArray As ArrayList = GetLaunchSortOrderForStructures()

        ' for each structure write into file (we don't use the Main type
        ' due to the fact we can have a regular and a test coupon type
        ' together)

        For i = 0 To structureIndexLaunchPadArray.Count - 1 Step 1
            ' ArrayList items are Objects; the assignment relies on implicit conversion to
            ' Integer.
            Dim structIndex As Integer = structureIndexLaunchPadArray.Item(i)

            Dim aStructure As CStructure = _StructuresRef(structIndex)
            If aStructure.ToBeGenerated Then
                sw.WriteLine("<Description>" + aStructure.CITSTEST_StructureDescription.ToString() + "  (" & aStructure.Structure_ID & ")")
                sw.WriteLine("<Layer> " + aStructure.CITSTEST_SignalLayer.ToString())
                sw.WriteLine("<Impedance> " + aStructure.CITSTEST_Impedance.ToString())
                Dim strUnit As String = ""
                Select Case aStructure.CITSTEST_Horizontal_Units
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.FEET
                        strUnit = "Feet"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.INCH
                        strUnit = "Inches"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.METRE
                        strUnit = "Metres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
                        strUnit = "Millimetres"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
                        strUnit = "Nano-Seconds"
                    Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
                        strUnit = "PicoSeconds"

                End Select
                sw.WriteLine("<Horizontal Units> " + strUnit)
                sw.WriteLine("<Test From> " + aStructure.CITSTEST_Horizontal_TestFrom.ToString())
                sw.WriteLine("<Test To> " + aStructure.CITSTEST_Horizontal_TestTo.ToString())
                Dim strTestType As String = ""
                Dim strHorizTestMethod As String = ""

                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(aStructure.Structure_MainType).Item1 Then
                    strTestType = "Single Ended"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1
                            probeChannelSetup = 1
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH2
                            probeChannelSetup = 2
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3
                            probeChannelSetup = 3
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH4
                            probeChannelSetup = 4
                    End Select
                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())

                ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(aStructure.Structure_MainType).Item1 OrElse ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(aStructure.Structure_MainType) Then
                    strTestType = "Differential"
                    sw.WriteLine("<Test Type> " & strTestType)
                    Dim probeChannelSetup As Integer
                    Select Case aStructure.CITSTEST_ProbeChannelSelection
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                            probeChannelSetup = 12
                        Case eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                            probeChannelSetup = 34
                    End Select

                    sw.WriteLine("<Channel Setup> " & probeChannelSetup.ToString())
                    sw.WriteLine("<Differential Unbalance> " + aStructure.CITSTEST_UnbalancedWarningLimit.ToString())

                End If

                sw.WriteLine("<Vertical> " + aStructure.CITSTEST_Vertical_OhmsPerDivision.ToString())
                sw.WriteLine("<Tolerance Plus> " + aStructure.CITSTEST_Tolerance_Plus.ToString())
                sw.WriteLine("<Tolerance Minus> " + aStructure.CITSTEST_Tolerance_Minus.ToString())

                Select Case aStructure.CITSTEST_Horizontal_TestMethod
                    Case eCITS_HORIZONTAL_TEST_METHOD.AVERAGE
                        strHorizTestMethod = "Average"
                    Case eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE
                        strHorizTestMethod = "Absolute"
                End Select
                sw.WriteLine("<Test Method> " & strHorizTestMethod)
                sw.WriteLine("<Commit Test> ")

            End If
        Next



    End Sub

    ''' <summary>
    ''' Builds the launch-pad order in four passes over the signal pads: odd pads 1, 3, 5, 7
    ''' forward, then even pads 10, 12, 14, 16 backward, even pads 2, 4, 6, 8 backward, and odd pads
    ''' 9, 11, 13, 15 forward. Pads with StructureID 0 or less are skipped, and each structure index
    ''' is kept only at its first appearance. For example, if pads 1 and 3 both carry structure 5
    ''' (index 4) and pad 10 carries structure 2 (index 1), the result begins [4, 1].
    ''' </summary>
    Private Function GetLaunchSortOrderForStructures() As ArrayList

        Dim structIndexArray As New ArrayList()
        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            ' Pass one covers the odd pads 1 to 7, scanning from the start of the list.
            If _CEngineRef.SignalPadList.Item(i).SignalID = 1 Or _CEngineRef.SignalPadList.Item(i).SignalID = 3 Or _CEngineRef.SignalPadList.Item(i).SignalID = 5 Or _CEngineRef.SignalPadList.Item(i).SignalID = 7 Then
                ' we start with first row on right side
                If _CEngineRef.SignalPadList.Item(i).StructureID > 0 Then
                    Dim aStructureID As Integer = _CEngineRef.SignalPadList.Item(i).StructureID
                    Dim structIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(aStructureID)
                    If structIndexArray.Contains(structIndex) = False Then
                        structIndexArray.Add(structIndex)
                    End If

                End If

                ' The stop pad is processed before the loop exits, so it is included. Pass pads
                ' lying beyond it in the scan direction are never visited.
                If _CEngineRef.SignalPadList.Item(i).SignalID = 7 Then
                    Exit For
                End If
            End If
        Next


        ' Pass two scans from the end of the list toward the start and stops after pad 10.
        For i = _CEngineRef.SignalPadList.Count - 1 To 0 Step -1
            If _CEngineRef.SignalPadList.Item(i).SignalID = 10 Or _CEngineRef.SignalPadList.Item(i).SignalID = 12 Or _CEngineRef.SignalPadList.Item(i).SignalID = 14 Or _CEngineRef.SignalPadList.Item(i).SignalID = 16 Then
                If _CEngineRef.SignalPadList.Item(i).StructureID > 0 Then
                    Dim aStructureID As Integer = _CEngineRef.SignalPadList.Item(i).StructureID
                    Dim structIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(aStructureID)
                    If structIndexArray.Contains(structIndex) = False Then
                        structIndexArray.Add(structIndex)
                    End If

                End If

                If _CEngineRef.SignalPadList.Item(i).SignalID = 10 Then
                    Exit For
                End If
            End If
        Next


        ' Pass three also scans backward, over pads 2 to 8, and stops after pad 2.
        For i = _CEngineRef.SignalPadList.Count - 1 To 0 Step -1
            If _CEngineRef.SignalPadList.Item(i).SignalID = 2 Or _CEngineRef.SignalPadList.Item(i).SignalID = 4 Or _CEngineRef.SignalPadList.Item(i).SignalID = 6 Or _CEngineRef.SignalPadList.Item(i).SignalID = 8 Then
                If _CEngineRef.SignalPadList.Item(i).StructureID > 0 Then
                    Dim aStructureID As Integer = _CEngineRef.SignalPadList.Item(i).StructureID
                    Dim structIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(aStructureID)
                    If structIndexArray.Contains(structIndex) = False Then
                        structIndexArray.Add(structIndex)
                    End If

                End If

                If _CEngineRef.SignalPadList.Item(i).SignalID = 2 Then
                    Exit For
                End If
            End If
        Next

        ' Pass four scans forward over pads 9 to 15 and stops after pad 15.
        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            If _CEngineRef.SignalPadList.Item(i).SignalID = 9 Or _CEngineRef.SignalPadList.Item(i).SignalID = 11 Or _CEngineRef.SignalPadList.Item(i).SignalID = 13 Or _CEngineRef.SignalPadList.Item(i).SignalID = 15 Then
                If _CEngineRef.SignalPadList.Item(i).StructureID > 0 Then
                    Dim aStructureID As Integer = _CEngineRef.SignalPadList.Item(i).StructureID
                    Dim structIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(aStructureID)
                    If structIndexArray.Contains(structIndex) = False Then
                        structIndexArray.Add(structIndex)
                    End If

                End If

                If _CEngineRef.SignalPadList.Item(i).SignalID = 15 Then
                    Exit For
                End If
            End If
        Next


        ' Structures placed only on pads with other SignalIDs never reach this list, so the INGUN
        ' writer does not export them.
        Return structIndexArray

    End Function


    ''' <summary>
    ''' Copies the five header text boxes into the board object; the OK handler calls it first so
    ''' the written header matches what is on screen.
    ''' </summary>
    Private Sub GetBoardDetails()

        _CITSBoard.Customer = txtCustomer.Text
        _CITSBoard.BoardType = txtBoardType.Text
        _CITSBoard.PartNumber = txtPartNumber.Text
        _CITSBoard.Notes = txtNotes.Text
        _CITSBoard.RevisionNumber = txtRevisionNumber.Text
    End Sub

    ''' <summary>
    ''' Closes the form without writing anything or running the converter.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()
    End Sub

End Class
