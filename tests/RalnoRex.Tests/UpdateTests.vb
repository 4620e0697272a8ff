''' <summary>
''' Installing a finished download from EvrerelUpdate_new, through modMain.z_Update as Main calls it.
''' </summary>
Public Class UpdateTests
    Inherits InstallFolderTest

    ''' <summary>
    ''' These relative paths resolve against the install folder, which the base class makes the
    ''' current folder.
    ''' </summary>
    Private Shared ReadOnly zc_New As String = Path.Combine("EvrerelUpdate_new", "sub", "data.txt")
    Private Shared ReadOnly zc_Old As String = Path.Combine("EvrerelUpdate_old", "sub", "data.txt")
    Private Shared ReadOnly zc_Data As String = Path.Combine("sub", "data.txt")

    <Fact>
    Public Sub FinishedDownload_InstallsBacksUpAndReports()
        z_Write(zc_Data, "old")
        z_Write(zc_New, "new")
        z_Write(Path.Combine("EvrerelUpdate_new", "new.txt"), "added")
        z_Write(Path.Combine("EvrerelUpdate_new", "UpdateMess.txt"), "修正了问题" & vbCrLf)
        z_Write(Path.Combine("EvrerelUpdate_new", "DownOk_all.cj"), "")
        Dim nResult As Integer

        ' z_Update is called directly, so nResult is its own result, and the timer records and
        ' closes the report form.
        Dim oSeen As List(Of String) = z_CloseForms(Sub() nResult = z_CallMain("z_Update"))

        Assert.Equal(1, nResult)
        Assert.Equal("new", File.ReadAllText(zc_Data))
        Assert.Equal("added", File.ReadAllText("new.txt"))
        ' The marker file marks a finished download but is not installed.
        Assert.False(File.Exists("DownOk_all.cj"))
        ' Files about to be replaced are first backed up under EvrerelUpdate_old.
        Assert.Equal("old", File.ReadAllText(zc_Old))
        Assert.False(Directory.Exists("EvrerelUpdate_new"))
        ' Exactly one form is shown: the report, with its fixed text followed by the contents of
        ' UpdateMess.txt.
        Dim cShown As String = Assert.Single(oSeen)
        Assert.StartsWith("升级信息|本软件已完成升级操作。", cShown)
        Assert.Contains("修正了问题", cShown)
    End Sub

    <Fact>
    Public Sub DownloadWithoutMarker_InstallsNothing()
        z_Write(zc_New, "new")

        ' Without DownOk_all.cj, z_Update returns 0, shows nothing, copies nothing and makes no
        ' backup.
        Assert.Empty(z_CloseForms(Sub() Assert.Equal(0, z_CallMain("z_Update"))))

        Assert.False(File.Exists(zc_Data))
        Assert.True(File.Exists(zc_New))
        Assert.False(Directory.Exists("EvrerelUpdate_old"))
    End Sub

    <Fact>
    Public Sub FailedInstall_RestoresBackupKeepsDownloadAndStartsOldMain()
        z_AddMainProgram(zc_Folder)
        z_Write("data.txt", "old")
        ' A file named "sub" blocks the folder that sub\data.txt needs, so the install fails
        ' partway through.
        z_Write("sub", "a file where the download needs a folder")
        z_Write(Path.Combine("EvrerelUpdate_new", "data.txt"), "new")
        z_Write(zc_New, "new")
        z_Write(Path.Combine("EvrerelUpdate_new", "DownOk_all.cj"), "")

        ' After the failure, the backup restores "old" and is then removed, the download stays for
        ' another try, and the existing main program still starts.
        Assert.Equal({"升级提示"}, z_CloseForms(Sub() z_CallMain("Main")))

        Assert.Equal("old", File.ReadAllText("data.txt"))
        Assert.False(Directory.Exists("EvrerelUpdate_old"))
        Assert.True(File.Exists(zc_New))
        Assert.Single(z_MainLog(1))

        ' A file the restore cannot replace, here one under the file "sub", does not stop the rest,
        ' and the backup is kept.
        z_Write(Path.Combine("EvrerelUpdate_old", "data.txt"), "older")
        z_Write(zc_Old, "old")
        ' z_Restore is given the backup folder by name, just as the update path passes it.
        z_CallMain("z_Restore", "EvrerelUpdate_old")
        Assert.Equal("older", File.ReadAllText("data.txt"))
        Assert.True(File.Exists(zc_Old))
    End Sub

End Class
