Imports System.Security.Permissions
Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports System.IO
Imports System.Threading.Thread
Imports StackLayerData.CConstants

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Member data: 

    ' Folder and filename to languages packs: 

    ' Variables to hold the language pack status for various language packs

    ' Functions to check language pack status and if available. 
    ' --------------------------------------------------------------------------------------------------
    Private Sub CheckJapaneseLanguageAvailable()
        ' --------------------------------------------------------------------------------------------------
        ' Determines if Japanese languages pack is availble.
        ' --------------------------------------------------------------------------------------------------

        ' Check if the calling code has permission for unmanaged code 
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        ' Demand walks the call stack and throws a SecurityException if any caller lacks
        ' unmanaged-code permission; nothing below runs in that case.
        aPermission.Demand()

        ' Determine if Japanese language resource exists: 
        Dim aFileInfo As New System.IO.FileInfo(JAPANESE_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)
        ' The folder path is joined to the file name with no separator added, so
        ' JAPANESE_FOLDERPATH must end with one.
        If aFileInfo.Exists Then

            ' retrieve version number for dll
            Dim aFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(aFileInfo.ToString())

            ' Only the major and minor parts are shown, the same two parts the compatibility check
            ' compares.
            CSplashProcessor.Status = "JA-JP Language DLL Version: " & aFileVersionInfo.FileMajorPart & "." & aFileVersionInfo.FileMinorPart
            ' Blocks the calling thread for 100 ms for each pack found; with all four packs
            ' installed that adds 0.4 s.
            System.Threading.Thread.Sleep(100)

            ' determine if version is compatible with this version of coupongen.
            If LanguagePack_Application_VersionMatch(aFileVersionInfo) Then
                _eJapanese_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eJapanese_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If

        Else
            _eJapanese_LanguagePackStatus = eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If

    End Sub

    Private Sub CheckKoreanLanguageAvailable()
        ' --------------------------------------------------------------------------------------------------
        ' Determines if Korean languages pack is available.
        ' --------------------------------------------------------------------------------------------------

        ' Check if the calling code has permission for unmanaged code 
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        aPermission.Demand()

        ' Determine if Korean resource exists: 
        Dim aFileInfo As New System.IO.FileInfo(KOREAN_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)
        ' KOREAN_FOLDERPATH must end with a separator, since none is added before the file name.
        If aFileInfo.Exists Then

            ' retrieve version number for dll
            Dim aFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(aFileInfo.ToString())

            CSplashProcessor.Status = "KO Language DLL Version: " & aFileVersionInfo.FileMajorPart & "." & aFileVersionInfo.FileMinorPart
            System.Threading.Thread.Sleep(100)

            ' determine if version is compatible with this version of coupongen.
            If LanguagePack_Application_VersionMatch(aFileVersionInfo) Then
                _eKorean_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eKorean_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If

        Else
            _eKorean_LanguagePackStatus = eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If

    End Sub

    Private Sub CheckChineseSimplifiedLanguageAvailable()
        ' --------------------------------------------------------------------------------------------------
        ' Determines if chinese simplified language pack is available.
        ' --------------------------------------------------------------------------------------------------

        ' Check if the calling code has permission for unmanaged code 
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        aPermission.Demand()

        ' Determine if Chinese simplified set resource exists: 
        Dim aFileInfo As New System.IO.FileInfo(CHINESE_SIMPLIFIED_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)
        ' CHINESE_SIMPLIFIED_FOLDERPATH must end with a separator, since none is added before the
        ' file name.
        If aFileInfo.Exists Then

            ' retrieve version number for dll
            Dim aFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(aFileInfo.ToString())

            CSplashProcessor.Status = "ZH-SG Language DLL Version: " & aFileVersionInfo.FileMajorPart & "." & aFileVersionInfo.FileMinorPart
            System.Threading.Thread.Sleep(100)

            ' determine if version is compatible with this version of coupongen.
            If LanguagePack_Application_VersionMatch(aFileVersionInfo) Then
                _eChineseSimp_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eChineseSimp_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If
        Else
            _eChineseSimp_LanguagePackStatus = eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If

    End Sub

    Private Sub CheckChineseTraditionalLanguageAvailable()
        ' --------------------------------------------------------------------------------------------------
        ' Determines if chinese traditional language pack is available.
        ' --------------------------------------------------------------------------------------------------

        ' Check if the calling code has permission for unmanaged code 
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        aPermission.Demand()

        ' Determine if Chinese traditional set resource exists: 
        Dim aFileInfo As New System.IO.FileInfo(CHINESE_TRADITIONAL_FOLDERPATH & COUPONGEN_RESOURCE_FILENAME)
        ' CHINESE_TRADITIONAL_FOLDERPATH must end with a separator, since none is added before the
        ' file name.
        If aFileInfo.Exists Then

            ' retrieve version number for dll
            Dim aFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(aFileInfo.ToString())

            CSplashProcessor.Status = "ZH-TW Language DLL Version: " & aFileVersionInfo.FileMajorPart & "." & aFileVersionInfo.FileMinorPart
            System.Threading.Thread.Sleep(100)

            ' determine if version is compatible with this version of coupongen.
            If LanguagePack_Application_VersionMatch(aFileVersionInfo) Then
                _eChineseTrad_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_AND_CURRENT
            Else
                _eChineseTrad_LanguagePackStatus = eLANGUAGE_PACK_STATUS.EXISTS_BUT_OLD
            End If
        Else
            _eChineseTrad_LanguagePackStatus = eLANGUAGE_PACK_STATUS.DOES_NOT_EXIST
        End If

    End Sub

    Private Function LanguagePack_Application_VersionMatch(ByVal DLLVersion As System.Diagnostics.FileVersionInfo) As Boolean
        '--------------------------------------------------------------------------------------------------------
        ' This function tests to determine if the specified dll is compatible with the current version of Coupongen
        '--------------------------------------------------------------------------------------------------------

        ' Demand that callers have permission for unmanaged code. 
        Dim aPermission As New SecurityPermission(SecurityPermissionFlag.UnmanagedCode)
        ' Demanded again here, so this function throws a SecurityException by itself when reached
        ' from a caller without unmanaged-code permission.
        aPermission.Demand()

        Dim aResult As Boolean = False

        ' Compare major and minor version numbers to that of Coupongen
        If (DLLVersion.FileMajorPart = My.Application.Info.Version.Major) AndAlso (DLLVersion.FileMinorPart = My.Application.Info.Version.Minor) Then
            aResult = True
        End If

        Return aResult

    End Function

    ' Functions to generate coupons, messages, import speedstack, export to gerber, etc. 
    ' --------------------------------------------------------------------------------------------------------
    Friend Sub ReGenerate()
        ' --------------------------------------------------------------------------------------------------------
        ' Regenerates coupon with currently selected style
        ' --------------------------------------------------------------------------------------------------------

        Select Case _CEngineRef.Current_Coupon_Style_Used

            ' A style that matches no Case generates nothing, but ValidateStructuresAndLayers
            ' after the Select still runs.
            Case eCOUPONSTYLE.Style1
                Generate_Coupon_Style_01()

            Case eCOUPONSTYLE.Style1M
                Generate_Coupon_Style_01M()

            Case eCOUPONSTYLE.Style2
                Generate_Coupon_Style_02()

            Case eCOUPONSTYLE.Style3
                Generate_Coupon_Style_03()

            Case eCOUPONSTYLE.Style4
                Generate_Coupon_Style_04()

            Case eCOUPONSTYLE.STYLE_SMA_1
                Generate_Coupon_Style_SMA_01()

            Case eCOUPONSTYLE.STYLE_SMA_2
                Generate_Coupon_Style_SMA_02()

            Case eCOUPONSTYLE.STYLE_RIE
                Generate_Coupon_Style_RIE()

            Case eCOUPONSTYLE.STYLE_INGUN
                Generate_Coupon_Style_Ingun()

            ' REV1 and REV2 coupons are rebuilt by the REV3 generator, so regenerating an older
            ' GGB coupon produces the REV3 layout. In the no-layer or no-structure case the
            ' recorded style also becomes STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.
            Case eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL, eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_REV2
                ' Loss coupon styles are generated only when LossCouponsEnabled is True. Otherwise
                ' the current coupon is left as it is and only the validation after the Select
                ' runs.
                If _CEngineRef.LossCouponsEnabled Then
                    Generate_Coupon_Style_ATLAS_GGB_SET2DIL_REV3()
                End If

            Case eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                If _CEngineRef.LossCouponsEnabled Then
                    Generate_Coupon_Style_ATLAS_GGB_SET2DIL_REV3()
                End If

            Case eCOUPONSTYLE.STYLE_ATLAS_SPP
                If _CEngineRef.LossCouponsEnabled Then
                    Generate_Coupon_Style_ATLAS_SPP()
                End If

            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3
                If _CEngineRef.LossCouponsEnabled Then
                    Generate_Coupon_Style_ATLAS_DELTA_L3()
                End If

            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                If _CEngineRef.LossCouponsEnabled Then
                    Generate_Coupon_Style_ATLAS_DELTA_L4_FINAL()
                End If

        End Select

        ' Refresh error messages: 
        ValidateStructuresAndLayers(False)

    End Sub

    ''' <summary>
    ''' Needs a licence, at least one layer and at least one selected structure. And evaluates both
    ''' operands, so AtLeastOneStructure is called even when the layer list is empty. Without a
    ''' licence nothing changes and the surface is not redrawn.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_01()
        '--------------------------------------------------------------
        'Generate Style 1 Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. (and at least one layer). 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' reset current coupon style settings: 
                _CEngineRef.ResetEngine()

                ' set coupon style 1 specific settings: 
                _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE1_Coupon_Length, _CEngineRef.STYLE1_Coupon_Width)

                ' set the NumLayers property
                _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                ' Generate internal footprint: 
                _CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
                ' Both probe footprints are built after ResetEngine and after NumberOfLayers is
                ' set, and before Generate_STYLE1.
                _CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style1()

                ' Generate coupon style related footprint only (i.e. pads and text data)
                _CEngineRef.Generate_STYLE1()

                ' Invalidate only queues a repaint; the coupon is drawn on the next paint message.
                _graphicsSurface.Invalidate()
            Else
                ' Reached when there are no layers or no structure is selected. The engine is
                ' still reset and the style recorded, so a later ReGenerate dispatches back here
                ' once data exists.
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.Style1

                _graphicsSurface.Invalidate()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rules as Style 1, except that the width comes from StyleEngine_01M.Get_AutoWidth_Size()
    ''' instead of a fixed constant. That call is made after ResetEngine.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_01M()

        '--------------------------------------------------------------
        'Generate Style 1M Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then

            ' make sure at least one structure is selected for generation. (and at least one layer). 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' reset current coupon style settings: 
                _CEngineRef.ResetEngine()

                ' set coupon style 1 specific settings: 
                _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE1M_Coupon_Length, _CEngineRef.StyleEngine_01M.Get_AutoWidth_Size())

                ' set the NumLayers property
                _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                ' Generate internal footprint: 
                _CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
                ' Style 1M reuses the Style1 probe footprints.
                _CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style1()

                ' Generate coupon style related footprint only (i.e. pads and text data)
                _CEngineRef.Generate_STYLE1M()

                _graphicsSurface.Invalidate()
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.Style1M

                _graphicsSurface.Invalidate()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Styles 2 and 3 share the STYLE2_3 length and width. The probe is produced inside
    ''' Generate_STYLE2, so no Probe call is made here.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_02()
        '--------------------------------------------------------------
        'Generate Style 2 Coupon
        '--------------------------------------------------------------

        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' If the Style2 probe pair is not accepted, nothing happens: the engine is not
                ' reset and the previous coupon stays on screen with no repaint.
                If _CEngineRef.Check_And_Accept_Style2_Probe_Pair = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon style 2 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE2_3_Coupon_Length, _CEngineRef.STYLE2_3_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE2()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.Style2

                _graphicsSurface.Invalidate()

            End If
        End If

    End Sub

    Friend Sub Generate_Coupon_Style_03()
        '--------------------------------------------------------------
        'Generate Style 3 Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' A rejected Style3 probe pair leaves the engine and the drawn coupon unchanged.
                If (_CEngineRef.Check_And_Accept_Style3_Probe_Pair = True) Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon style 3 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE2_3_Coupon_Length, _CEngineRef.STYLE2_3_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE3()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.Style3

                _graphicsSurface.Invalidate()

            End If
        End If

    End Sub

    Friend Sub Generate_Coupon_Style_04()
        '--------------------------------------------------------------
        'Generate Style 4 Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' A rejected Style4 probe pair leaves the engine and the drawn coupon unchanged.
                If _CEngineRef.Check_And_Accept_Style4_ProbePair = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon style 4 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE4_Coupon_Length, _CEngineRef.STYLE4_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE4()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.Style4

                _graphicsSurface.Invalidate()

            End If

        End If

    End Sub

    Friend Sub Generate_Coupon_Style_SMA_01()
        '--------------------------------------------------------------
        'Generate SMA Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' The string selects which probe is checked; SMA 1 and SMA 2 pass the same value.
                ' If the probe is rejected, nothing is reset or redrawn.
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("SMA") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon SMA specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_SMA1_Coupon_Length, _CEngineRef.STYLE_SMA1_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_SMA1()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_1

                _graphicsSurface.Invalidate()

            End If

        End If

    End Sub

    Friend Sub Generate_Coupon_Style_SMA_02()
        '--------------------------------------------------------------
        'Generate SMA 02 Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("SMA") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon SMA 02 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_SMA2_Coupon_Length, _CEngineRef.STYLE_SMA2_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_SMA2()

                    _graphicsSurface.Invalidate()

                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_2

                _graphicsSurface.Invalidate()

            End If
        End If

    End Sub

    ''' <summary>
    ''' The no-data branch records STYLE_RIE, which ReGenerate maps back to this
    ''' method.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_RIE()
        '--------------------------------------------------------------
        'Generate RIE Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("RIE ACC379") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon RIE specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_RIE_Coupon_Length, _CEngineRef.STYLE_RIE_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_RIE()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_RIE

                _graphicsSurface.Invalidate()

            End If
        End If

    End Sub

    ''' <summary>
    ''' INGUN has no probe acceptance check, so it generates whenever a licence, layers and a
    ''' structure exist.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_Ingun()
        '--------------------------------------------------------------
        'Generate INGUN Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then
            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then

                ' reset current coupon style settings: 
                _CEngineRef.ResetEngine()

                ' set coupon INGUN specific settings: 
                _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_INGUN_Coupon_Length, _CEngineRef.STYLE_INGUN_Coupon_Width)

                ' set the NumLayers property
                _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                ' Generate coupon style related footprint only (i.e. pads and text data)
                ' and probe. 
                _CEngineRef.Generate_STYLE_INGUN()

                _graphicsSurface.Invalidate()
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_INGUN

                _graphicsSurface.Invalidate()
            End If

        End If

    End Sub

    ''' <summary>
    ''' ReGenerate also calls this for REV1 and REV2. The probe check passes "ATLAS GGB SET2DIL" for
    ''' every revision.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_ATLAS_GGB_SET2DIL_REV3()
        '--------------------------------------------------------------
        'Generate ATLAS_GGB_SET2DIL_SET2SEIL_REV3 Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then

            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("ATLAS GGB SET2DIL") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon ATLAS_GGB_SET2DIL_REV3 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_ATLAS_GGB_SET2DIL_REV3()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3

                _graphicsSurface.Invalidate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loss coupon: ReGenerate calls it only when LossCouponsEnabled is True. It follows the same
    ''' licence, layer, structure and probe rules as the other checked styles.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_ATLAS_DELTA_L3()
        If Licence_Authorised() Then

            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("ATLAS DELTA-L 3") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon ATLAS_DELTA_L3 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length, _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_ATLAS_DELTA_L3()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3

                _graphicsSurface.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loss coupon: ReGenerate calls it only when LossCouponsEnabled is True. A rejected "ATLAS
    ''' DELTA-L 4" probe leaves everything unchanged.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_ATLAS_DELTA_L4_FINAL()
        If Licence_Authorised() Then

            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("ATLAS DELTA-L 4") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon ATLAS_DELTA_L4 specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length, _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Width)
                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_ATLAS_DELTA_L4_FINAL()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL

                _graphicsSurface.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loss coupon: ReGenerate calls it only when LossCouponsEnabled is True. A rejected "ATLAS
    ''' SPP" probe leaves everything unchanged.
    ''' </summary>
    Friend Sub Generate_Coupon_Style_ATLAS_SPP()
        '--------------------------------------------------------------
        'Generate ATLAS_SPP Coupon
        '--------------------------------------------------------------
        If Licence_Authorised() Then

            ' make sure at least one structure is selected for generation. 
            If (_stackUpData.LayersList.Count > 0) And _
                (_CEngineRef.AtLeastOneStructure()) Then
                If _CEngineRef.Check_And_Accept_Other_ProbeSelection("ATLAS SPP") = True Then

                    ' reset current coupon style settings: 
                    _CEngineRef.ResetEngine()

                    ' set coupon ATLAS SPP specific settings: 
                    _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_SPP_Coupon_Length, _CEngineRef.STYLE_ATLAS_SPP_Coupon_Width)

                    ' set the NumLayers property
                    _CEngineRef.NumberOfLayers = _stackUpData.LayersList.Count

                    ' Generate coupon style related footprint only (i.e. pads and text data)
                    ' and probe. 
                    _CEngineRef.Generate_STYLE_ATLAS_SPP()

                    _graphicsSurface.Invalidate()
                End If
            Else
                _CEngineRef.ResetEngine()

                ' set current coupon style: 
                _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP

                _graphicsSurface.Invalidate()
            End If
        End If

    End Sub

    Friend Sub Generate_Coupon_Style_ATLAS_POLAR_SDD21()
        '--------------------------------------------------------------
        'Generate ATLAS_POLAR_SDD21 Coupon
        '--------------------------------------------------------------

    End Sub

    Friend Sub Generate_Coupon_Style_ATLAS_POLAR_S21()
        '--------------------------------------------------------------
        'Generate ATLAS_POLAR_S21 Coupon
        '--------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Shows nothing when IncompatibleStructuresList is empty.
    ''' </summary>
    Public Sub Produce_UnGeneratedStructures_Message()
        If _CEngineRef.IncompatibleStructuresList.Count > 0 Then

            ' display dialog box showing ungenerated structures: 
            Dim frmUngeneratedStructuresInstance As frmUngeneratedStructures_MsgBox = _
            New frmUngeneratedStructures_MsgBox(_CEngineRef.IncompatibleStructuresList, _CEngineRef)

            frmUngeneratedStructuresInstance.StartPosition = FormStartPosition.CenterParent

            ' ShowDialog is modal, so the structures grid is reset only after the user closes the
            ' dialog.
            Call frmUngeneratedStructuresInstance.ShowDialog()
            frmUngeneratedStructuresInstance.Dispose()

            ' reset structures grid to original state: 
            StructuresGrid_ApplyUpdateChanges(0)

        End If

    End Sub

    Private Sub Import_SpeedStack_Data()
        ' --------------------------------------------------------------------------------------------------------------
        ' Imports the stackup and structure data from the SpeedStack clipboard data stream, after checking its version. 
        ' --------------------------------------------------------------------------------------------------------------
        If Licence_Authorised() = True Then

            ' DoEvents processes pending window messages, so other event handlers can run here
            ' before the import starts.
            Application.DoEvents()

            ' change cursor to hourglass: 
            Me.Cursor = Cursors.WaitCursor

            ' Close coupon properties dialog: 
            If (Not _frmprops Is Nothing) Then
                ' The properties dialog is closed before the existing stackup and structures are
                ' reset below.
                If _frmprops.IsOpen = True Then
                    Call _frmprops.Close()
                End If
            End If

            ' A new clipboard interface is created for each import. All five references below are
            ' set before PasteFromSpeedstackClipboard is called.
            Dim aPolarInterAppClipboardIF As CPolarInterAppClipboard = New CPolarInterAppClipboard(_CITS_DefaultGlobalSettings)

            ' sets the references for: 
            ' main form, stackup, structures, coupon engine and graphics surface. 
            aPolarInterAppClipboardIF.SetMainFormReference(Me)
            aPolarInterAppClipboardIF.SetStackupReference(_stackUpData)
            aPolarInterAppClipboardIF.SetStructuresReference(_impedanceStructures)
            aPolarInterAppClipboardIF.SetCouponEngineReference(_CEngineRef)
            aPolarInterAppClipboardIF.SetGraphicsSurfaceReference(_graphicsSurface)

            Dim aResult As eSPEEDSTACK_IMPORT_ERROR

            ' check the version number of the speedstack datastream: 
            aResult = aPolarInterAppClipboardIF.SpeedstackClipboard_Version_PreCheck()

            ' The version check runs before CheckDataIsDirty_And_Save and InitialiseNewProject, so
            ' a stream that fails it leaves the current project, stackup and structures untouched.
            If aResult <> eSPEEDSTACK_IMPORT_ERROR.NO_ERROR Then

                ' Any failure value other than these three shows no message but still ends the
                ' import.
                If aResult = eSPEEDSTACK_IMPORT_ERROR.OLDER_FORMAT Then
                    ' --------------------------------------------------------------------------
                    ' Display message to indicate the 'older version' of datastream compared to
                    ' data that could be handled by user version of Polar Si interapplication
                    ' paste protocol. 
                    ' --------------------------------------------------------------------------
                    Dim aOutputMsgBox As New CustomMessageBox(_locStringResource.GetString("STR_SPEEDSTACK_DATA_STREAM_OLD"), MessageBoxButtons.OK)
                    Call aOutputMsgBox.ShowDialog()

                ElseIf aResult = eSPEEDSTACK_IMPORT_ERROR.UNRECOGNISED_FORMAT Then
                    ' --------------------------------------------------------------------------
                    ' Display message to indicate the 'newer version' of datastream compared to
                    ' data that could be handled by user version of Polar Si interapplication
                    ' paste protocol. This is an invalid case, unless the april 6th data stream 
                    ' bug occurs. 
                    ' --------------------------------------------------------------------------
                    Dim aOutputMsgBox As New CustomMessageBox(_locStringResource.GetString("STR_SPEEDSTACK_DATA_UNRECOGNISED_FORMAT"), MessageBoxButtons.OK)
                    Call aOutputMsgBox.ShowDialog()

                ElseIf aResult = eSPEEDSTACK_IMPORT_ERROR.NOT_TEXT_DATA Then
                    ' --------------------------------------------------------------------------
                    ' Display message to indicate that the clipboard data is not text. 
                    ' --------------------------------------------------------------------------
                    Dim aOutputMsgBox As New CustomMessageBox(_locStringResource.GetString("STR_SPEEDSTACK_DATA_NOT_TEXT"), MessageBoxButtons.OK)
                    Call aOutputMsgBox.ShowDialog()
                End If

                ' Leaving here restores the cursor but skips the ResetCTRLState call at the end of
                ' the method.
                aPolarInterAppClipboardIF = Nothing
                Me.Cursor = Cursors.Default
                Exit Sub

            Else
                ' do nothing.

            End If

            ' -----------------------------------------------------------------------------
            ' If any changes have occured to the current structures, layers or coupon, then 
            ' give the user a chance to save it before importing new data from poplar.     
            ' -----------------------------------------------------------------------------
            CheckDataIsDirty_And_Save()

            ' -------------------------------------------------------
            ' Reset all current structure data and stackup data 
            ' (note stackup data is only reset if the new version 
            ' supports the reading of layer data). 
            ' -------------------------------------------------------
            Call InitialiseNewProject()

            ' Structures are reinitialised in _CEngineRef.Units, the units active before the
            ' paste.
            Call _stackUpData.InitialiseAll()
            Call _impedanceStructures.InitialiseAll(_CEngineRef.Units)

            ' The paste comes after every reset above, since the comment on those steps says they
            ' reset structure and stackup data.
            Call aPolarInterAppClipboardIF.PasteFromSpeedstackClipboard()

            ' -----------------------------------------------------------------------------------------------
            ' Load new stackup data into grid:                                                               
            ' Note: the coupon data is refreshed automatically by the grid, as  it is bound to data source. 
            ' The graphics surface data is also refreshed within the grid itself. 
            ' -----------------------------------------------------------------------------------------------
            Call LoadStackInDataGrid()

            ' -------------------------------------------------------------------
            ' Validate the structure and layer objects that have been imported.  
            ' -------------------------------------------------------------------
            Call ValidateStructuresAndLayers(False)

            ' -----------------------------------------------------------------------
            ' Check for stripline structures that should be 'conformal/coplanar'.   
            ' This is called when imported from an extracta file to ensure that
            ' the coplanar return paths are correctly fixed to 2 mils from the 
            ' actual stripline conductor. 
            ' -----------------------------------------------------------------------
            Call CheckForCoplanarStrips()

            ' ------------------------------
            ' Update structures Data Grid: 
            ' ------------------------------
            Call RefreshStructuresGrid(0)

            ' -----------------------------------
            ' Reset Page Unit to current units: 
            ' -----------------------------------
            Call _graphicsSurface.SetPageUnitFromCurrentUnit()

            ' Set after all the loading, validation and grid steps, so anything they set on this
            ' flag is overridden and the imported project starts out as unchanged.
            _CEngineRef.DataHasChanged = False

        End If

        ' Runs on every path except the early exit above, including when the licence check fails.
        Me.Cursor = Cursors.Default
        _graphicsSurface.ResetCTRLState()

    End Sub

    ''' <summary>
    ''' Looks up layers by LayerNumber, not by list position, and searches the engine's StackupRef
    ''' rather than _stackUpData. Returns False when no layer has that number. If several layers
    ''' share the number, it returns True when any of them is Mixed.
    ''' </summary>
    Private Function IsMixedLayer(ByVal a_intLayerNumber As Integer) As Boolean

        ' Checks to see if the layer is mixed: 
        Dim aResult As Boolean = False

        For iLayerIndex As Integer = 0 To _CEngineRef.StackupRef.LayersList.Count - 1

            If _CEngineRef.StackupRef.LayersList(iLayerIndex).LayerNumber = a_intLayerNumber Then

                If _CEngineRef.StackupRef.LayersList(iLayerIndex).LayerType = eLAYERTYPE.MIXED Then
                    aResult = True
                    Exit For
                End If
            End If

        Next iLayerIndex

        Return aResult

    End Function

    Private Sub ExportToGerber_A()
        If Licence_Authorised() = True Then

            ' A new dialog is created for each call and given the engine reference before it is
            ' shown; export B and NC drill follow the same pattern.
            Dim frmGerberExportDialog As New frmGerberExport_A
            frmGerberExportDialog.SetCouponEngineReference(_CEngineRef)

            ' prevent independent taskbar entry. 
            frmGerberExportDialog.ShowInTaskbar = False
            frmGerberExportDialog.ShowIcon = False

            ' pop-up the dialog modally. 
            Call frmGerberExportDialog.ShowDialog()
            frmGerberExportDialog.Dispose()
        End If
    End Sub

    Private Sub ExportToGerber_B()
        If Licence_Authorised() = True Then
            Dim frmGerberExportDialog As New frmGerberExport_B
            frmGerberExportDialog.SetCouponEngineReference(_CEngineRef)

            ' prevent independent taskbar entry. 
            frmGerberExportDialog.ShowInTaskbar = False
            frmGerberExportDialog.ShowIcon = False

            ' pop-up the dialog modally. 
            Call frmGerberExportDialog.ShowDialog()
            frmGerberExportDialog.Dispose()
        End If

    End Sub

    Private Sub ExportToNCDrill()
        If Licence_Authorised() = True Then

            Dim frmNCDrillExportDialog As New frmNCDrillExport
            frmNCDrillExportDialog.SetCouponEngineReference(_CEngineRef)

            ' prevent independent taskbar entry. 
            frmNCDrillExportDialog.ShowInTaskbar = False
            frmNCDrillExportDialog.ShowIcon = False

            ' pop-up the dialog modally. 
            Call frmNCDrillExportDialog.ShowDialog()
            frmNCDrillExportDialog.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Values are converted to the new units first, so the coupon is rebuilt from the converted
    ''' values. When the properties dialog is open, its FULL save-and-update takes the place of
    ''' ReGenerate.
    ''' </summary>
    Private Sub ToolStripComboBox_Units_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox_Units.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Call UnitsSelector_SetUnits_And_ConvertValues()

        If (Not _frmprops Is Nothing) AndAlso _frmprops.IsOpen = True Then
            Call _frmprops.Save_FormData_And_Update(frmCouponProperties.eUPDATE_MODE.FULL)
        Else
            ' force a regenerate: 
            ReGenerate()
        End If

        ' Update structures Data Grid: 
        RefreshStructuresGrid(0)

        ' The zoom runs after regeneration, so the view fits the coupon at its new size and units.
        Call ZoomExtents()
        ' Moves keyboard focus off the units combo box and onto the drawing surface.
        _graphicsSurface.Focus()

        Me.Cursor = Cursors.Default

    End Sub

End Class
