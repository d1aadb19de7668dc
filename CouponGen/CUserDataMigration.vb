Public Class CUserDataMigration

    Sub New()
        CheckUserAppDataRoamingFolder()
    End Sub
    Private Sub CheckUserAppDataRoamingFolder()
        ' CodeBase is a file URI, and LocalPath turns it back into a plain local path. The
        ' trailing separator lets file names be appended directly.
        Dim strAppSrcPath As String = System.IO.Path.GetDirectoryName(New System.Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase).LocalPath) + System.IO.Path.DirectorySeparatorChar

        ' Copying runs only when the folder is missing. A user who deletes one file but keeps the
        ' folder does not get that file back.
        If Not System.IO.Directory.Exists(ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH) Then
            System.IO.Directory.CreateDirectory(ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH)

            'copy over the files to the user data folder c:\documents and settings\username\application data\roaming\
            If System.IO.File.Exists(strAppSrcPath + "citsdef.ctx") Then
                'copy over the file only once from the original..cannot overwrite after they have been changed
                System.IO.File.Copy(strAppSrcPath + "citsdef.ctx", ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "citsdef.ctx", True)
                ' Normal clears attributes such as read-only that File.Copy brings over from the
                ' installation folder, so the user can edit the copy.
                System.IO.File.SetAttributes(ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "citsdef.ctx", IO.FileAttributes.Normal)
            End If
            If System.IO.File.Exists(strAppSrcPath + "defaultconfig.ccg") Then
                'copy over the file only once from the original (to installation bin folder) !
                System.IO.File.Copy(strAppSrcPath + "defaultconfig.ccg", ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "defaultconfig.ccg", True)
                System.IO.File.SetAttributes(ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "defaultconfig.ccg", IO.FileAttributes.Normal)
            End If
            If System.IO.File.Exists(strAppSrcPath + "structures.svf") Then
                'copy over the file only once from the original (to installation bin folder) !
                System.IO.File.Copy(strAppSrcPath + "structures.svf", ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "structures.svf", True)
                System.IO.File.SetAttributes(ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "structures.svf", IO.FileAttributes.Normal)
            End If
        End If
    End Sub

End Class
