' Keeps a most-recently-used file list in a Recent Files submenu and mirrors it to the current
' user's registry. The constructor and Set_Number_Of_MRU_Entries read the saved names into
' _strFileNamesColl and rebuild the submenu from it. Add and Remove change the collection, rebuild
' the menu and then rewrite the registry values. Position 1 is always the newest file. A menu
' click is mapped back to its file name by position and reported through the OpenFile event.
Imports Microsoft.Win32
Public Class CReg_MRUList


    Private Const _strSOFTWARE_REG_SUBKEY As String = "Software"

    Private Const _strMRULIST_REG_SUBKEY As String = "MRUList"
    ''' <summary>
    ''' Parent key that Flush_And_Recreate_MRUList_SubKeyValues opens in order to delete the MRUList
    ''' child key.
    ''' </summary>
    Private _str_HKCU_SOFTWARE_CGEN_REG_SUBKEY As String = ""
    Private _str_HKCU_SOFTWARE_CGEN_MRULIST_REG_SUBKEY As String = ""

    Private _TSMenuItemRecentFileObj As System.Windows.Forms.ToolStripMenuItem
    Private _intNumOfEntries As Integer
    ''' <summary>
    ''' Holds file names at 1-based positions, with each name also used as its own key. Because VB
    ''' Collection keys ignore case, two names differing only in case cannot both be stored.
    ''' </summary>
    Private _strFileNamesColl As Collection
    ''' <summary>
    ''' Menu items in the same order as _strFileNamesColl, so position i in both collections refers
    ''' to the same file.
    ''' </summary>
    Private _TSMenuItemObjectsColl As Collection
    Public Event OpenFile(ByVal file_name As String)

    ''' <summary>
    ''' Reloads from the registry rather than trimming in memory. Lowering the count drops the tail,
    ''' since only FileName1..N are read, but stored extra values stay until the next save.
    ''' </summary>
    Public Sub Set_Number_Of_MRU_Entries(ByVal pintNumberEntries As Integer)
        _intNumOfEntries = pintNumberEntries
        LoadMruList()
        Display_MRU_List()
    End Sub

    Public Sub New(ByVal pstrCompanyName As String, ByVal pstrApplication_name As String, file_RecentFilesMenu As System.Windows.Forms.ToolStripMenuItem, ByVal pintNumberOfEntries As Integer)

        _str_HKCU_SOFTWARE_CGEN_MRULIST_REG_SUBKEY = _strSOFTWARE_REG_SUBKEY + "\" + pstrCompanyName + "\" + pstrApplication_name + "\" + _strMRULIST_REG_SUBKEY
        _str_HKCU_SOFTWARE_CGEN_REG_SUBKEY = _strSOFTWARE_REG_SUBKEY + "\" + pstrCompanyName + "\" + pstrApplication_name

        _TSMenuItemRecentFileObj = file_RecentFilesMenu
        _intNumOfEntries = pintNumberOfEntries
        _strFileNamesColl = New Collection
        _TSMenuItemObjectsColl = New Collection
        LoadMruList()
        Display_MRU_List()

    End Sub
    Private Sub LoadMruList()
        Dim strFileName As String
        Dim objMainCGenSubKey As RegistryKey = Open_SOFTWARE_CGEN_MRUList_Registry_Subkey()


        _strFileNamesColl.Clear()

        For i As Integer = 1 To _intNumOfEntries
            ' Values are named FileName1, FileName2 and so on. A missing value yields "" and is
            ' skipped, which leaves no gap in the collection.
            strFileName = objMainCGenSubKey.GetValue("FileName" & i, "").ToString
            If strFileName.Length > 0 Then
                _strFileNamesColl.Add(strFileName, strFileName)
            End If
        Next
        objMainCGenSubKey.Close()
    End Sub

    Private Sub SaveMruList()
        'make sure that no more than _intNumOfEntries are ever saved
        Flush_And_Recreate_MRUList_SubKeyValues()
        Dim objMainCGenSubKey As RegistryKey = Open_SOFTWARE_CGEN_MRUList_Registry_Subkey(), intColCount As Integer
        intColCount = _strFileNamesColl.Count
        For i As Integer = 1 To intColCount
            objMainCGenSubKey.SetValue("FileName" & i, _strFileNamesColl.Item(i).ToString)
        Next
        objMainCGenSubKey.Close()
    End Sub

    Private Sub MruItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim intCount As Integer
        Dim file_mru As System.Windows.Forms.ToolStripMenuItem = sender

        intCount = _strFileNamesColl.Count
        For i As Integer = 1 To intCount
            ' Matches by reference, not by caption, because captions show only the file name and
            ' extension.
            If _TSMenuItemObjectsColl.Item(i) Is file_mru Then
                'the File menu item that was clicked
                RaiseEvent OpenFile(_strFileNamesColl.Item(i).ToString())
                Exit For

            End If
        Next
    End Sub


    Private Sub Display_MRU_List()
        Dim intColCount As Integer
        Dim file_mru As System.Windows.Forms.ToolStripMenuItem


        ' Removes only the items this class added, so other entries in the submenu survive a
        ' rebuild.
        For Each file_mru In _TSMenuItemObjectsColl
            _TSMenuItemRecentFileObj.DropDownItems.Remove(file_mru)
        Next

        _TSMenuItemObjectsColl = New Collection
        intColCount = _strFileNamesColl.Count
        If _strFileNamesColl.Count > 0 Then
            _TSMenuItemRecentFileObj.Font = New Font("Segoe UI", 9, FontStyle.Regular)
            file_mru = New System.Windows.Forms.ToolStripMenuItem
            For i As Integer = 1 To intColCount
                ' The leading & makes the number a keyboard access key, and the tooltip keeps the
                ' full path.
                file_mru = New ToolStripMenuItem("&" & i & ":  " & StringTools.CStringFunctions.GetFileName_And_Ext_Only(_strFileNamesColl.Item(i).ToString))
                AddHandler file_mru.Click, AddressOf MruItem_Click
                file_mru.ToolTipText = _strFileNamesColl.Item(i).ToString
                file_mru.Font = New Font("Segoe UI", 9, FontStyle.Regular)
                _TSMenuItemObjectsColl.Add(file_mru)
                _TSMenuItemRecentFileObj.DropDownItems.Add(file_mru)
            Next i
        Else
            _TSMenuItemRecentFileObj.Font = New Font("Segoe UI", 9, FontStyle.Regular)
        End If

    End Sub
    Public Sub Add(ByVal file_name As String)
        Dim intFileNameIndex As Integer

        intFileNameIndex = GetFileNameIndex(file_name)
        If intFileNameIndex > 0 Then
            ' The existing copy must go before re-adding, or the Add below would throw on the
            ' duplicate key.
            _strFileNamesColl.Remove(intFileNameIndex)

        End If

        If _strFileNamesColl.Count > 0 Then
            ' The Before argument is the string stored at position 1; because every item equals
            ' its key, it names that item, so the new file becomes position 1. For example,
            ' [a,b,c] with 3 entries plus d becomes [d,a,b,c], and trimming removes position 4 to
            ' give [d,a,b].
            _strFileNamesColl.Add(file_name, file_name, _strFileNamesColl.Item(1))
        Else
            _strFileNamesColl.Add(file_name, file_name)
        End If

        If _strFileNamesColl.Count > _intNumOfEntries Then
            _strFileNamesColl.Remove(_intNumOfEntries + 1)
        End If

        Display_MRU_List()
        SaveMruList()
    End Sub

    'Return the most recent file.
    Public Function GetMostRecentFile() As String
        If _strFileNamesColl.Count >= 1 Then
            Return _strFileNamesColl.Item(1).ToString()
        Else
            Return ""
        End If

    End Function

    Private Function GetFileNameIndex(ByVal file_name As String) As Integer
        Dim intColCount As Integer
        Dim target As String = file_name.ToLower

        intColCount = _strFileNamesColl.Count
        For i As Integer = 1 To intColCount
            ' Compares names case-insensitively, matching how the collection treats keys. It
            ' returns the 1-based position, or 0 when the name is absent.
            If _strFileNamesColl.Item(i).ToString.ToLower = target Then Return i
        Next i

        Return 0
    End Function
    Public Sub Remove(ByVal file_name As String)
        Dim i As Integer

        i = GetFileNameIndex(file_name)
        If i > 0 Then
            _strFileNamesColl.Remove(i)
            Display_MRU_List()
            SaveMruList()
        End If
    End Sub

    Private Function Open_SOFTWARE_CGEN_MRUList_Registry_Subkey() As RegistryKey
        Dim objMruListRegSubKey As RegistryKey

        ' Opened writable and created when missing, so callers always get a key. Each caller must
        ' Close it.
        objMruListRegSubKey = Registry.CurrentUser.OpenSubKey(_str_HKCU_SOFTWARE_CGEN_MRULIST_REG_SUBKEY, True)
        If IsNothing(objMruListRegSubKey) Then
            objMruListRegSubKey = Registry.CurrentUser.CreateSubKey(_str_HKCU_SOFTWARE_CGEN_MRULIST_REG_SUBKEY)
        End If

        Return objMruListRegSubKey
    End Function

    Private Sub Flush_And_Recreate_MRUList_SubKeyValues()
        Dim objMruListRegSubKey As RegistryKey = Open_SOFTWARE_CGEN_MRUList_Registry_Subkey()
        Dim objSoftwareRegSubKey As RegistryKey

        'Delete the MRUList Sub Key if it now exists so that there are not old values
        If objMruListRegSubKey.ValueCount > 0 Then
            objSoftwareRegSubKey = Registry.CurrentUser.OpenSubKey(_str_HKCU_SOFTWARE_CGEN_REG_SUBKEY, True)
            If Not IsNothing(objSoftwareRegSubKey) Then
                ' Deletes the whole MRUList key; it is recreated empty by the next
                ' Open_SOFTWARE_CGEN_MRUList_Registry_Subkey call in SaveMruList.
                objSoftwareRegSubKey.DeleteSubKey(_strMRULIST_REG_SUBKEY, True)
                objSoftwareRegSubKey.Close()
            End If
        End If
        objMruListRegSubKey.Close()
    End Sub


End Class
