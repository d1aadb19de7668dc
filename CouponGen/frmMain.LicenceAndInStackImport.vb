Option Explicit On
Option Strict On
Option Infer Off

Imports ControlledImpedanceStructures
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports StackLayerData.CConstants
Imports StackLayerData.CConstants.eMixedLayerProcessing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions
Imports StringTools

Partial Public Class frmMain
    Inherits Form


    ''' <summary>
    ''' Rebuilds the structure grid from StructuresUsedList, showing only the structures whose
    ''' SignalLayer1 is the stack layer currently selected. Structures on other layers stay in the
    ''' list but get no row.
    ''' </summary>
    Friend Sub RefreshStructuresGrid(ByVal RowToBeHighlighted As Integer)
        '******************************************************************************
        ' Purpose: AFter an import is done the the structures shown on the stackup tab
        '           need to reflect only the ones deemed valid for the import or manually 
        '           input on the add new stucture subpanel/dialog. All other structures 
        '           need to be DISABLED. If an existing structure is not valid enable but
        '           with RED to indicate structure NOT selected for generation. 
        'Revision: 11 Aug 2019   
        '******************************************************************************
        'This functuion re-loads down the stucture grid on the stackup form.
        'New structures can be added to the current structures collection (database). 
        'Where these structures are found they are added to the structure grid. 
        'NOTE: The structure grid is a data bound grid based off of a structure collection class.
        'When adding a structure to the grid, we are actually adding a structure to the collection.
        'When removing a structure from the grid, we are removing a structure from the collection.

        Dim i As Integer = 0

        'This routine loads down all structures currently used.
        'The tag property of the first column of the structure grid identfies the data grid row with a typical
        'structure ID. This faciliates the addition of new structures, and the deletion of current ones. 

        Initialise_StructuresDataGrid()                                            'clear and prepare the structures grid

        Dim Dgv_Row As New DataGridViewRow

        For i = 0 To _impedanceStructures.StructuresUsedList.Count - 1             'loop through and load all currently USED structures.

            If _intCurrentSelectedStackLayer = _impedanceStructures.StructuresUsedList(i).SignalLayer1 Then    ' Only display current Signal layer structures.

                ' CreateCells builds cells from the grid's own columns, so the grid must have at
                ' least 16 columns for indices 0 to 15.
                Dgv_Row = New DataGridViewRow
                Dgv_Row.CreateCells(dgvStructures)
                With Dgv_Row
                    .Cells(0).Value = _impedanceStructures.StructuresUsedList(i).SignalLayer1                   ' The Layer number being controlled
                    .Cells(1).Value = _impedanceStructures.StructuresUsedList(i).ToBeGenerated                  ' checkbox bool property (visible or not)
                    .Cells(2).Value = _impedanceStructures.StructuresUsedList(i).Structure_ID                   'The tag value saves the unique Structure_ID

                    ' A structure not marked for generation gets a red checkbox cell. Each row
                    ' gets its own new style object, so rows do not share colours.
                    If _impedanceStructures.StructuresUsedList(i).ToBeGenerated = False Then
                        'If Structure was selected via the import then leave it unselected (FALSE) and BackColor red to indicate not used
                        ' Customization: TTP#2144, Sept 2019
                        Dim ColumnStyle_Highlight_DefaultBackColor As New DataGridViewCellStyle
                        ColumnStyle_Highlight_DefaultBackColor.Alignment = DataGridViewContentAlignment.MiddleLeft
                        ColumnStyle_Highlight_DefaultBackColor.BackColor = Color.Red
                        .Cells(1).Style = ColumnStyle_Highlight_DefaultBackColor
                    End If
                    .Cells(3).Value = _impedanceStructures.StructuresUsedList(i).Structure_ID                   'ID number of each structure used for doing the generation
                    .Cells(4).Value = _impedanceStructures.StructuresUsedList(i).Structure_Image                'structure image, can be extracted from the HTML string
                    .Cells(5).Value = _impedanceStructures.StructuresUsedList(i).Structure_Name
                    ' The optional columns are filled only when their setting is on, and otherwise
                    ' stay Nothing. CBool throws if a stored setting is not convertible to
                    ' Boolean.
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetImp")) Then .Cells(6).Value = _impedanceStructures.StructuresUsedList(i).TargetImpedance      'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetTol")) Then .Cells(7).Value = _impedanceStructures.StructuresUsedList(i).TargetTolerance  'Customizable User Sheet Item
                    'Display all dimensions in the grid 
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_W1")) Then .Cells(8).Value = _impedanceStructures.StructuresUsedList(i).Structure_W1               'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_S1")) Then .Cells(9).Value = _impedanceStructures.StructuresUsedList(i).Structure_S1               'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_G1")) Then .Cells(10).Value = _impedanceStructures.StructuresUsedList(i).Structure_G1              'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_D1")) Then .Cells(11).Value = _impedanceStructures.StructuresUsedList(i).Structure_D1             'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_O1")) Then .Cells(12).Value = _impedanceStructures.StructuresUsedList(i).Structure_O1             'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_SignalLayer")) Then .Cells(13).Value = _impedanceStructures.StructuresUsedList(i).SignalLayer1     'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer1")) Then .Cells(14).Value = _impedanceStructures.StructuresUsedList(i).RefPlaneLayerUpper    'Customizable User Sheet Item
                    If CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer2")) Then .Cells(15).Value = _impedanceStructures.StructuresUsedList(i).RefPlaneLayerLower    'Customizable User Sheet Item
                    ' The height is set on every row before it is added. Without it the row grows
                    ' to over 300 pixels, according to the existing comment.
                    .Height = 24         '- I know it is weird to have to do this but the only way it works to prevent the row from defaulting to over 300 pixels in height!

                End With

                dgvStructures.Rows.Add(Dgv_Row)
            End If
        Next

        'Make sure the latest record entry is highlighted, if set.
        If dgvStructures.Rows.Count > 0 Then
            ' RowToBeHighlighted is an index into the filtered grid rows, not into
            ' StructuresUsedList. It must be below Rows.Count, and -1 skips highlighting.
            If RowToBeHighlighted > -1 Then
                ' A cell is selected, not a row. SelectedRows is filled, and HighlightStructure
                ' reached, only when the grid's selection mode turns a cell selection into a row
                ' selection.
                dgvStructures.Rows(RowToBeHighlighted).Cells(1).Selected = True         'Change selection on column rather than on row
                If dgvStructures.SelectedRows.Count > 0 Then
                    Dim intIndex As Integer = dgvStructures.SelectedRows(0).Index
                    ' Column 0 holds the layer number, while the ID passed on comes from column 3.
                    If IsNumeric(dgvStructures.Rows(intIndex).Cells(0).Value) Then
                        Dim intStructureID As Integer = CInt(dgvStructures.Rows(intIndex).Cells(3).Value)
                        HighlightStructure(intStructureID)          'this procedure highlights the current structure selected in the grid.
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Claims the base CGEN licence, checks the application's major version against the licence's
    ''' MaxVer, and then enables the loss and ITF coupon menus only for sub-licences that can also
    ''' be claimed.
    ''' </summary>
    Private Sub Licence_Model_Startup()
        Dim bLicence As Boolean
        Dim bVendorStringVersion As Boolean
        Dim strMaxVersion As String
        Dim intMaxVersion As Integer

        bLicence = CPSec.FLXGetFlexLicence("CGEN", "00000", "", False)

        If bLicence Then
            strMaxVersion = CPSec.FLXGetFlexVendorStringFieldValue("CGEN", "MaxVer")
            ' A MaxVer that is not numeric becomes 0, so every version from 1 up fails the check.
            ' CInt rounds half to even rather than cutting off the fraction: "5.7" gives 6 and
            ' "6.5" gives 6.
            If IsNumeric(strMaxVersion) Then intMaxVersion = CInt(strMaxVersion) Else intMaxVersion = 0    'Only able to compare Current version to Max validated in integers...must cast dbl > int

            ' Only the major number is compared. With MaxVer 5, versions 5.0 to 5.99 pass and 6.0
            ' fails.
            If My.Application.Info.Version.Major <= intMaxVersion Then        'Compare two versions's Major version number only!
                bVendorStringVersion = True
            Else
                bVendorStringVersion = False
                ' Application.Exit does not leave this method. Execution carries on, and because
                ' bVendorStringVersion is False it reaches the not-activated dialog below.
                Application.Exit()                                         ' Exit application now.
            End If
        End If

        ' Both the base claim and the version check must succeed before any sub-licence is tried.
        If bLicence AndAlso bVendorStringVersion Then   ' Everything checks out as OK.
            'Model is to Enable menu item for Loss coupon and ITF coupon products.
            ' ********* LOSS COUPONS *********
            If CGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled Then

                ' LossCouponsEnabled records whether CGEN_SI was really claimed, and
                ' Licence_Model_Release uses it to decide whether to release that claim.
                If CPSec.FLXGetFlexLicence("CGEN_SI", "00000", "", False) Then        ' Add claim to coupons feature connection only if there is a GOOD BASE LICENSE CLAIM

                    'GOOD LICENSE MODELL ALLOWS FOR MENU ITEMS TO BE ENABLED.
                    _CEngineRef.LossCouponsEnabled = True             ' Enable INTEGRATED loss coupons for this session

                    'Enable all tool menu and toolstrip items that relate to Loss Couponsd
                    MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2.Enabled = True
                    MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Enabled = True
                    MenuItem_Tools_GenerateCoupon_StyleSPP.Enabled = True
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL3.Enabled = True 'Integrated, TTP 1688, 
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA.Enabled = True
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Enabled = True

                    'Enable all toolstrip items that relate to Loss Couponsd, TTP 1787
                    ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2.Enabled = True
                    ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Enabled = True
                    ToolStripButton_Generate_Style_ATLAS_SPP.Enabled = True
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L3.Enabled = True 'Integrated, TTP 1688, 
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA.Enabled = True
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL.Enabled = True

                Else

                    ' The menu items and the toolstrip buttons are listed in three branches. The
                    ' lists must be kept the same in all three.
                    _CEngineRef.LossCouponsEnabled = False            ' Disable INTEGRATED loss coupons for this session since Base licence not available

                    'Disable all tool menu and toolstrip items that relate to Loss Coupons
                    MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2.Enabled = False
                    MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Enabled = False
                    MenuItem_Tools_GenerateCoupon_StyleSPP.Enabled = False
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL3.Enabled = False
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA.Enabled = False
                    MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Enabled = False

                    'Disable all toolstrip items that relate to Loss Coupons and instead could generate a message that explains why they are not enabled TTP 1787
                    ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2.Enabled = False
                    ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Enabled = False
                    ToolStripButton_Generate_Style_ATLAS_SPP.Enabled = False
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L3.Enabled = False
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA.Enabled = False
                    ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL.Enabled = False

                End If
            Else

                _CEngineRef.LossCouponsEnabled = False            ' Disable INTEGRATED loss coupons for this session since model does NOT allow

                'NO SPECIAL LICENSE CLAIM ATTEMPT WILL OCCUR 
                'Disable all tool menu and toolstrip items that relate to Loss Couponsd
                MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2.Enabled = False
                MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Enabled = False
                MenuItem_Tools_GenerateCoupon_StyleSPP.Enabled = False
                MenuItem_Tools_GenerateCoupon_StyleDeltaL3.Enabled = False
                MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA.Enabled = False
                MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Enabled = False

                'Disable all toolstrip items that relate to Loss Couponsd, TTP 1787
                ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2.Enabled = False
                ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Enabled = False
                ToolStripButton_Generate_Style_ATLAS_SPP.Enabled = False
                ToolStripButton_Generate_Style_ATLAS_DELTA_L3.Enabled = False
                ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA.Enabled = False
                ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL.Enabled = False

            End If

            ' ********* ITF COUPONS ********** 
            If CGEN_ITF_IngunCoupons_LicenceClaimAttempt_Enabled Then
                If CPSec.FLXGetFlexLicence("CGEN_ITF", "00000", "", False) Then        ' Add claim to coupons feature connection only if there is a GOOD BASE LICENSE CLAIM
                    'GOOD LICENSE MODEL ALLOWS FOR MENU ITEMS TO BE ENABLED.
                    _CEngineRef.IngunCouponEnabled = True             ' Enable INTEGRATED Ingun coupons for this session              
                    MenuItem_Tools_GenerateCoupon_Style_Ingun.Enabled = True
                    'Enable all toolstrip items that relate to ITF Couponsd
                    ToolStripButton_Generate_Style_Ingun.Enabled = True
                Else
                    _CEngineRef.IngunCouponEnabled = False             ' Disable INTEGRATED Ingun coupons for this session because base not avail
                    MenuItem_Tools_GenerateCoupon_Style_Ingun.Enabled = False
                    'Disable all toolstrip items that relate to ITF Couponsd
                    ToolStripButton_Generate_Style_Ingun.Enabled = False
                End If
            Else
                _CEngineRef.IngunCouponEnabled = False             ' Disable INTEGRATED Ingun coupons for this session

                '' NO ENABLING OF MENU ITEMS AT ALL UNLESS THE DLL INDICATES SO!!!
                MenuItem_Tools_GenerateCoupon_Style_Ingun.Enabled = False
                'Disable all toolstrip items that relate to ITF Couponsd
                ToolStripButton_Generate_Style_Ingun.Enabled = False
            End If


            ' A negative count is shown as 0. Any count of 30 or fewer, 0 included, opens the
            ' renewal dialog. For example, -1 is shown as "0".
            Dim intDaysLeft As Integer = CPSec.FLXGetFlexLicenceDaysRemaining("CGEN")

            'Prevent -1 from being displayed 
            If intDaysLeft < 0 Then intDaysLeft = 0

            If intDaysLeft <= 30 Then
                'If licence days remianing <= 30 show a screen to inform them to renew their license
                Dim objfrmLicenceDlg As New frmLicenceDaysRemaining
                objfrmLicenceDlg.LicenceDaysRemaining = _locStringResource.GetString("STR_LICENSEDAYSREMAINING") & " " & CStr(intDaysLeft)
                objfrmLicenceDlg.StartPosition = FormStartPosition.CenterParent
                objfrmLicenceDlg.TopMost = True
                objfrmLicenceDlg.ShowDialog()
            End If
        Else
            ' Reached when the base licence was not claimed or the major version is above MaxVer.
            Dim objfrmNotClaimed As New frmNotActivated
            objfrmNotClaimed.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' CGEN is always released. A sub-feature is released only when its Enabled flag is True, and
    ''' the flag becomes True only after that feature was claimed in Licence_Model_Startup. This
    ''' must therefore run after startup has set the flags.
    ''' </summary>
    Private Sub Licence_Model_Release()
        'Release all FLEX licences
        CPSec.FLXReleaseFlexLicence("CGEN")
        'RELEASE CLAIM TO COUPONS FEATURE CONNECTION, IF GRANTED
        If _CEngineRef.LossCouponsEnabled Then CPSec.FLXReleaseFlexLicence("CGEN_SI")     'LOSS Coupons,     Loss Coupons licence 
        If _CEngineRef.IngunCouponEnabled Then CPSec.FLXReleaseFlexLicence("CGEN_ITF")     'ITF Coupons,     Ingun Coupons licence 
    End Sub
    ''' <summary>
    ''' Only checks a CGEN claim that already exists and never makes a new one. It repeats the same
    ''' MaxVer rule as startup and shows the not-activated dialog whenever it returns False.
    ''' </summary>
    Private Function Licence_Authorised() As Boolean
        Dim bLicence As Boolean
        Dim bVendorStringVersion As Boolean
        Dim strMaxVersion As String
        Dim intMaxVersion As Integer

        bLicence = CPSec.FLXHasClaimedFlexLicence("CGEN")

        If bLicence Then
            strMaxVersion = CPSec.FLXGetFlexVendorStringFieldValue("CGEN", "MaxVer")
            If IsNumeric(strMaxVersion) Then intMaxVersion = CInt(strMaxVersion) Else intMaxVersion = 0    'Only able to compare Current version to Max validated in integers...must cast dbl > int

            If My.Application.Info.Version.Major <= intMaxVersion Then        'Compare two versions's Major version number only!
                bVendorStringVersion = True
            Else
                bVendorStringVersion = False
            End If
        End If

        If bLicence And bVendorStringVersion Then
            Return True
        Else
            Dim objfrmNotClaimed As New frmNotActivated
            objfrmNotClaimed.ShowDialog()
            Return False
        End If
    End Function
    Private Sub Licence_End_Date()
        Dim dteLicenceEndDate As Date
        dteLicenceEndDate = CPSec.FLXGetFlexLicenceEndDate("CGEN")

        Dim objfrmExpirationDate As New frmLicenceInformation
        ' The end date is formatted with the current culture's date format.
        objfrmExpirationDate.LicenceEndDate = dteLicenceEndDate.ToString
        objfrmExpirationDate.ShowDialog()
    End Sub


    ''' <summary>
    ''' Clears the stack and the engine, switches everything to mils, and then reads the copper
    ''' layers and the impedance constraints from the file before refreshing both grids.
    ''' </summary>
    Private Sub ImportInStackFile(ByVal a_strPath_FileName As String)
        '*********************************************************************
        'PURPOSE: reads in copper layers, sorts them in which there order, and generates
        '         new power/ground layers in the space between the signallayers. These
        '         power ground layers are always the upper most consecutive power layers, or
        '         middle ref layers, etc.
        'Revision: 18 July 2019
        '          Aug 2020: TTP1045
        '********************************************************************
        _stackUpData.InitialiseAll()
        ' The engine is reset before the units are read below, so previous_units is the engine's
        ' value after the reset.
        _CEngineRef.ResetEngine()

        If File.Exists(a_strPath_FileName) = False Then
            Dim gobjMsg As New CustomMessageBox(_locStringResource.GetString("STR_FILE_DOES_NOT_EXIST"), MessageBoxButtons.OK)
            gobjMsg.ShowDialog()
            Exit Sub
        End If

        ' Any exception from here on ends the import with a message, and the layers and structures
        ' read before the failure are cleared.
        Try
            'set units to MILS only at the moment
            Dim previous_units As Metrics.CUnits.eUNITS = _CEngineRef.Units
            _CEngineRef.Units = Metrics.CUnits.eUNITS.MILS
            _CEngineRef.ConvertPropertyUnits(previous_units, Metrics.CUnits.eUNITS.MILS)
            _impedanceStructures.ConvertUnits_MasterCollectionStructures(previous_units, Metrics.CUnits.eUNITS.MILS)
            _graphicsSurface.SetPageUnitFromCurrentUnit()

            ' The copper layers must be read before the impedance data, because each constraint's
            ' TRACE_LAYER is turned into a layer number through the lookup table that
            ' ReadInStack_CopperLayers fills. Reversed, every structure would get layer 0.
            ReadInStack_CopperLayers(a_strPath_FileName)
            ReadInStack_ImpedanceData(a_strPath_FileName)
            LoadStackInDataGrid()
            ' Highlights the first row of the current layer. When that layer has no structures the
            ' grid is empty and the highlight step is skipped.
            RefreshStructuresGrid(0)

        Catch ex As Exception
            _stackUpData.InitialiseAll()
            _impedanceStructures.InitialiseAll(_CEngineRef.Units)
            LoadStackInDataGrid()
            RefreshStructuresGrid(-1)
            Dim gobjErrMsg As New CustomMessageBox(_locStringResource_Import.GetString("STR_IMPORT_FAILED"), MessageBoxButtons.OK)
            gobjErrMsg.ShowDialog()
        End Try
    End Sub
    Private Sub ReadInStack_CopperLayers(ByVal a_strPath_FileName As String)
        'Purpose: To read in InStack TEW file. and add all CU layers to the current stackup
        'note: for now, we are only adding layers, later we will match more data from the TEW file, ie.
        'copper thickness, dielectric thickness, etc.

        Dim xmlreader As Xml.XmlTextReader
        ' The lookup array starts with one empty slot. Each layer fills the last slot and then
        ' grows the array by one, so there is always one unused trailing entry. For example, three
        ' layers give a length of 4, with only indices 0 to 2 filled.
        _InStack_Layers_Lookup = New MConstants.struct_InStack_LayerName(0) {}
        xmlreader = New Xml.XmlTextReader(a_strPath_FileName)
        Try
            ' With no resolver, external DTDs and entities named in the file are not fetched.
            xmlreader.XmlResolver = Nothing

            ' Whitespace nodes are skipped, so every Read lands on an element or other markup whose
            ' Name can be tested.
            xmlreader.WhitespaceHandling = Xml.WhitespaceHandling.None
            While xmlreader.Read()
                If xmlreader.NodeType <> Xml.XmlNodeType.EndElement Then
                    If xmlreader.Name = "COPPER_LAYERS" Then
                        ReadCopperLayerData(xmlreader)
                    End If
                End If
            End While
        Finally
            xmlreader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads COPPER_LAYER elements until the closing COPPER_LAYERS tag, then returns to the outer
    ''' loop. A DESIGN_LAYER_INDEX that is not numeric makes CInt throw, which ends the import in
    ''' the caller's Catch.
    ''' </summary>
    Private Sub ReadCopperLayerData(ByRef xmlreader As System.Xml.XmlTextReader)
        Dim strLayerName As String
        Dim intLayerNumber As Integer
        Dim eLayerType As eLAYERTYPE
        Dim strCopperType As String
        Dim eMixedProcessing As eMixedLayerProcessing

        eLayerType = eLAYERTYPE.layerNotDefined

        While xmlreader.Read
            If xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement Then
                If xmlreader.Name = "COPPER_LAYER" Then
                    strLayerName = xmlreader.GetAttribute("NAME")
                    strCopperType = xmlreader.GetAttribute("COPPER_TYPE")
                    intLayerNumber = CInt(xmlreader.GetAttribute("DESIGN_LAYER_INDEX"))

                    ' Only the exact texts "SIGNAL" and "POWER / GROUND" are recognised, in any
                    ' letter case. Any other value, including a missing attribute, is imported as
                    ' a split mixed layer.
                    Select Case UCase(strCopperType)
                        Case "SIGNAL"
                            eLayerType = eLAYERTYPE.SIGNAL
                            eMixedProcessing = eMixedLayerProcessing.NotMixedLayer
                        Case "POWER / GROUND"
                            eLayerType = eLAYERTYPE.PLANE
                            eMixedProcessing = eMixedLayerProcessing.NotMixedLayer
                        Case Else
                            eLayerType = eLAYERTYPE.MIXED
                            eMixedProcessing = eMixedLayerProcessing.ProcessAsSignal
                    End Select

                    'load up a look up table for LateBound or InStack names to code layer numbers
                    Dim LookUp As New MConstants.struct_InStack_LayerName
                    LookUp.LayerName = strLayerName
                    LookUp.LayerNumber = intLayerNumber
                    _InStack_Layers_Lookup(UBound(_InStack_Layers_Lookup)) = LookUp

                    ReDim Preserve _InStack_Layers_Lookup(UBound(_InStack_Layers_Lookup) + 1)

                    ' Layers are added in file order, and their numbers come from
                    ' DESIGN_LAYER_INDEX, not from their position.
                    _stackUpData.LayersList.Add(New CLayer(intLayerNumber, eLayerType, eMixedProcessing, False))
                End If
            Else    'end element
                ' Leaving at the closing COPPER_LAYERS tag keeps this reader from consuming
                ' elements that belong to the rest of the file.
                If xmlreader.NodeType = Xml.XmlNodeType.EndElement And xmlreader.Name = "COPPER_LAYERS" Then
                    Exit While
                End If
            End If

        End While
    End Sub
    ''' <summary>
    ''' A second reader is opened on the same file, so this pass starts again from the top,
    ''' independent of the copper pass.
    ''' </summary>
    Private Sub ReadInStack_ImpedanceData(ByVal a_strPath_FileName As String)
        'Purpose: To read in impedance data from an InStack file.
        'TTP#1133 - Revision:  Only import the structures and their parameters, but NOT the desired target impedance.
        'Revision: 18 July 2019
        'Revision: Aug 2020, TTP1045 changes

        Dim xmlreader As Xml.XmlTextReader
        xmlreader = New Xml.XmlTextReader(a_strPath_FileName)
        Try
            xmlreader.XmlResolver = Nothing

            xmlreader.WhitespaceHandling = Xml.WhitespaceHandling.None

            While xmlreader.Read()
                If xmlreader.NodeType <> Xml.XmlNodeType.EndElement Then
                    If xmlreader.Name = "IMPEDANCE_CONSTRAINTS" Then
                        Read_ImpedanceParamData(xmlreader)
                    End If
                End If
            End While
        Finally
            xmlreader.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the whole list of used structures with those built from the file's
    ''' IMPEDANCE_CONSTRAINT elements.
    ''' </summary>
    Private Sub Read_ImpedanceParamData(ByRef xmlreader As System.Xml.XmlTextReader)
        '******************************************************************************
        ' Purpose: Read each impedance constraint and its parameters and add the
        '           matching structure to the list of structures used.
        '
        'Revision: TTP 1342, 27 November 2019   
        'Revision: Aug 2020, TTP1045 changes
        '******************************************************************************
        Dim W1, W2, S1, G1, G2, D1, T1, O1 As Single

        ' This clears StructuresUsedList, so an import never adds to structures from earlier work.
        ' It uses the engine units, which the caller has already set to mils.
        _impedanceStructures.InitialiseAll(_CEngineRef.Units)

        Dim strModelName As String = ""
        Dim strStructureName As String = ""
        Dim strTraceLayer As String = ""
        Dim intElecLayerNumber As Integer = 0

        Dim sngZo As Single
        Dim sngDOUBLEVALUE As Single
        Dim strNAME As String

        While xmlreader.Read

            If xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement Then
                ' Every value is reset at each constraint, so no width or gap carries over from
                ' the previous constraint into this one.
                If xmlreader.Name = "IMPEDANCE_CONSTRAINT" Then
                    'Revision TTP1342: GET IMPEDANCE_CONSTRAINT parameter required
                    W1 = 0.0
                    W2 = 0.0
                    S1 = 0.0
                    G1 = 0.0
                    G2 = 0.0
                    D1 = 0.0
                    T1 = 0.0
                    O1 = 0.0
                    sngZo = 0.0

                    strModelName = xmlreader.GetAttribute("MODEL_NAME")        'This is the Structure name
                    strTraceLayer = xmlreader.GetAttribute("TRACE_LAYER")
                    ' The calculated impedance from the file becomes the structure's
                    ' TargetImpedance. CSng parses it using the current culture's decimal
                    ' separator.
                    sngZo = CSng(xmlreader.GetAttribute("CALCULATED_IMPEDANCE"))
                    'CHANGE the layer number as determined by the layername found in the TEW file
                    intElecLayerNumber = LookupInstack_ElectricalLayer(strTraceLayer)

                ElseIf xmlreader.Name = "IMPEDANCE_CONSTRAINT_PARAMETER" Then
                    strNAME = xmlreader.GetAttribute("NAME")
                    ' DOUBLE_VALUE is parsed the same way, with the current culture.
                    sngDOUBLEVALUE = CSng(xmlreader.GetAttribute("DOUBLE_VALUE"))

                    'TTP#1310 -- read in values on a letter by letter basis

                    Select Case strNAME
                        'case.. the LATEBOUND "W1        LINE WIDTH" 
                        Case "W1"
                            W1 = sngDOUBLEVALUE
                        Case "W2"
                            W2 = sngDOUBLEVALUE
                        Case "S1"                       'this is the single edge separation, TTP#1133
                            S1 = sngDOUBLEVALUE

                        Case "G1"
                            G1 = sngDOUBLEVALUE
                        Case "G2"
                            G2 = sngDOUBLEVALUE
                        Case "D1"                       'dielectric thickness of current layer
                            D1 = sngDOUBLEVALUE
                        Case "T1"
                            T1 = sngDOUBLEVALUE

                        Case "O1"                       'offset from center
                            O1 = sngDOUBLEVALUE

                    End Select
                End If

            Else        'EndElement  has been reached.

                ' Each closing PARAMS tag builds and adds one structure from the values gathered
                ' since the last IMPEDANCE_CONSTRAINT start tag. Parameters missing from the file
                ' stay at 0.
                If xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "PARAMS" Then

                    '*******************************************************************************************************
                    '*******************************************************************************************************
                    '*******************************************************************************************************
                    'IMPORT ONLY STRUCTURES IMPEDANCE CONSTRAINTS AND PARAMETERS
                    '*******************************************************************************************************
                    '*******************************************************************************************************
                    '*******************************************************************************************************

                    'We now have a lot of detailed impedance/geometry data on a given structure.
                    strStructureName = _impedanceStructures.MatchStructure_To_Instack_Structure_Name(strModelName)

                    ' An empty name means the file's model name matched no known structure. The
                    ' user then picks a replacement in the browser dialog, which sets
                    ' InStack_CorrectedStructureName.
                    If strStructureName = "" Then       'The strModelName from the TEW file is corrupt or not recognised
                        Dim gobjMsg As New CustomMessageBox(_locStringResource.GetString("STR_STRUCTURE_NAME_UNRECOGNISED"), MessageBoxButtons.OK)
                        gobjMsg.ShowDialog()
                        ' This is cleared before the browser dialog opens, so a name chosen for an
                        ' earlier constraint is not reused. If the user closes the dialog without
                        ' choosing, the name stays empty and the constraint is dropped.
                        InStack_CorrectedStructureName = ""            ' As a catchall let the user re-invent the structure they want based on the unrecognised strModelName

                        Dim objfrmStructureNameBrowser_Instack As New frmStructureNameBrowser_InStack(Me)
                        objfrmStructureNameBrowser_Instack.SetUnrecognisedStructureName(strModelName)
                        objfrmStructureNameBrowser_Instack.SetStructuresRef(_impedanceStructures)
                        objfrmStructureNameBrowser_Instack.StartPosition = FormStartPosition.CenterParent
                        objfrmStructureNameBrowser_Instack.ShowDialog()

                        'The InStack_CorrectedStructureName is captured when the user selects a revised structure name from the dialog above
                        If InStack_CorrectedStructureName <> "" Then
                            'Add a structure to the list of structures being controlled on this stack.
                            'The InStack_CorrectedStructureName identifies the structure added by the user on the structure browser list.
                            'Add this structure to the list (assuming that no existing structure with the same name exists)

                            Dim objStructure As New CStructure
                            Dim intStructureNumber As Integer = _impedanceStructures.GetStructureByName(InStack_CorrectedStructureName).Structure_Number        'New method that returns a structure class given its name

                            ' IDs follow the list count and start at 1. For example, the third
                            ' structure added gets ID 3.
                            objStructure.Structure_ID = _impedanceStructures.StructuresUsedList.Count + 1
                            objStructure.Structure_Image = _impedanceStructures.GetStructureImageByNumber(intStructureNumber)
                            objStructure.Structure_Name = InStack_CorrectedStructureName
                            objStructure.Structure_Number = intStructureNumber
                            objStructure.SignalLayer1 = intElecLayerNumber
                            objStructure.SignalLayer2 = intElecLayerNumber
                            objStructure.Structure_MainType = _impedanceStructures.GetStructureGroupByNumber(intStructureNumber)
                            objStructure.TargetImpedance = sngZo
                            objStructure.Structure_W1 = W1
                            objStructure.Structure_W2 = W2
                            objStructure.Structure_S1 = S1
                            objStructure.Structure_G1 = G1
                            objStructure.Structure_G2 = G2
                            objStructure.Structure_O1 = O1
                            objStructure.Structure_D1 = D1
                            objStructure.Structure_T1 = T1
                            ' Reference planes and tolerance are not read from the file, so they
                            ' start at 0.
                            objStructure.RefPlaneLayerUpper = 0
                            objStructure.RefPlaneLayerLower = 0
                            objStructure.TargetTolerance = 0.0

                            '' Now add the newly created structure to the master structure collection list of structures used on the stackup
                            _impedanceStructures.StructuresUsedList.Add(objStructure)

                        End If

                    Else
                        Dim objStructure As New CStructure
                        Dim intStructureNumber As Integer = _impedanceStructures.GetStructureByName(strStructureName).Structure_Number          'New method that returns a structure class given its name

                        ' Same numbering as above: the ID is the list count plus one.
                        objStructure.Structure_ID = _impedanceStructures.StructuresUsedList.Count + 1
                        objStructure.Structure_Image = _impedanceStructures.GetStructureImageByNumber(intStructureNumber)
                        objStructure.Structure_Name = strStructureName
                        objStructure.Structure_Number = intStructureNumber
                        objStructure.SignalLayer1 = intElecLayerNumber
                        objStructure.SignalLayer2 = intElecLayerNumber
                        objStructure.Structure_MainType = _impedanceStructures.GetStructureGroupByNumber(intStructureNumber)
                        ' As in the corrected-name branch, the calculated impedance is stored as
                        ' the target.
                        objStructure.TargetImpedance = sngZo        'This is actually the primary impedance reading taken from the file. Save it..
                        objStructure.Structure_W1 = W1
                        objStructure.Structure_W2 = W2
                        objStructure.Structure_S1 = S1
                        objStructure.Structure_G1 = G1
                        objStructure.Structure_G2 = G2
                        objStructure.Structure_O1 = O1
                        objStructure.Structure_D1 = D1
                        objStructure.Structure_T1 = T1
                        objStructure.RefPlaneLayerUpper = 0
                        objStructure.RefPlaneLayerLower = 0
                        objStructure.TargetTolerance = 0.0
                        '' Now add the newly created structure to the master structure collection list of structures used on the stackup
                        _impedanceStructures.StructuresUsedList.Add(objStructure)

                    End If

                End If

                ' The closing IMPEDANCE_CONSTRAINTS tag ends the read. Anything after it in the
                ' file is not examined by this loop.
                If xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "IMPEDANCE_CONSTRAINTS" Then        'ALL CONSTRAINT DATA has been read in.
                    Exit While
                End If

            End If
        End While

    End Sub
    ''' <summary>
    ''' Returns the layer number of the first entry whose name matches exactly, with case counting.
    ''' When no entry matches, the result is 0, and RefreshStructuresGrid then shows the structure
    ''' only while layer 0 is selected.
    ''' </summary>
    Private Function LookupInstack_ElectricalLayer(ByVal strLayerName As String) As Integer
        Dim intElecLayerNumber As Integer = 0
        'Compare the LayerName to the instack layer name to determine the Electrical layer for this valid structure.
        For i As Integer = 0 To _InStack_Layers_Lookup.Length - 1
            If strLayerName = _InStack_Layers_Lookup(i).LayerName Then
                intElecLayerNumber = _InStack_Layers_Lookup(i).LayerNumber
                Exit For
            End If
        Next

        Return intElecLayerNumber
    End Function


    ''' <summary>
    ''' Clears every language tick before setting one, so exactly one language menu item is ticked
    ''' at a time.
    ''' </summary>
    Private Sub CheckEnglishLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_English.Checked = True
        _CEngineRef.Language = eLANGUAGE.ENGLISH
    End Sub
    Private Sub CheckGermanLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_German.Checked = True
        _CEngineRef.Language = eLANGUAGE.GERMAN
    End Sub
    Private Sub CheckJapaneseLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_Japanese.Checked = True
        _CEngineRef.Language = eLANGUAGE.JAPANESE
    End Sub
    Private Sub CheckKoreanLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_Korean.Checked = True
        _CEngineRef.Language = eLANGUAGE.KOREAN
    End Sub
    Private Sub CheckChineseSimplifiedLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_Chinese_Simplified.Checked = True
        _CEngineRef.Language = eLANGUAGE.CHINESE_SIMPLIFIED
    End Sub
    Private Sub CheckChineseTraditionalLanguageMenuSelection()
        UncheckAllLanguageSelections()
        MenuItem_Tools_Language_Chinese_Traditional.Checked = True
        _CEngineRef.Language = eLANGUAGE.CHINESE_TRADITIONAL
    End Sub

    ''' <summary>
    ''' Every language menu item must be listed here. An item left out would stay ticked next to the
    ''' newly chosen one.
    ''' </summary>
    Private Sub UncheckAllLanguageSelections()
        MenuItem_Tools_Language_English.Checked = False
        MenuItem_Tools_Language_German.Checked = False
        MenuItem_Tools_Language_Japanese.Checked = False
        MenuItem_Tools_Language_Korean.Checked = False
        MenuItem_Tools_Language_Chinese_Simplified.Checked = False
        MenuItem_Tools_Language_Chinese_Traditional.Checked = False
    End Sub

    ''' <summary>
    ''' Sets the English status to one of three values: missing, present but older, or present and
    ''' current.
    ''' </summary>
    Private Sub CheckEnglishLanguageAvailable()
        'Verifies that the DLL for the specified language exists and is correct application version
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        ' Demand throws a SecurityException when the calling code lacks unmanaged-code permission,
        ' before any file is read.
        aPermission.Demand()

        Dim aFileInfo As New FileInfo(ENGLISH_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)
        If aFileInfo.Exists Then
            Dim fileversion As FileVersionInfo = FileVersionInfo.GetVersionInfo(aFileInfo.ToString)
            CSplashProcessor.Status = "EN Language DLL Version: " & CStr(fileversion.FileMajorPart) & "." & CStr(fileversion.FileMinorPart)
            ' Each language check adds a 100 ms pause to startup.
            System.Threading.Thread.Sleep(100)

            ' The file version decides between the current and the older status. Its major and
            ' minor parts are shown on the splash screen.
            If LanguagePack_Application_VersionMatch(fileversion) Then
                _eEnglish_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eEnglish_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If
        Else
            _eEnglish_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If
    End Sub

    Private Sub CheckGermanLanguageAvailable()
        'Verifies that the DLL for the specified language exists and is correct application version
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        ' Same permission demand as the English check, with the same exception when it fails.
        aPermission.Demand()

        Dim aFileInfo As New FileInfo(GERMAN_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)

        If aFileInfo.Exists Then
            Dim fileversion As FileVersionInfo = FileVersionInfo.GetVersionInfo(aFileInfo.ToString)
            CSplashProcessor.Status = "DE Language DLL Version: " & CStr(fileversion.FileMajorPart) & "." & CStr(fileversion.FileMinorPart)
            System.Threading.Thread.Sleep(100)

            If LanguagePack_Application_VersionMatch(fileversion) Then
                _eGerman_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eGerman_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If
        Else
            _eGerman_LanguagePackStatus = MConstants.eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If
    End Sub


End Class
