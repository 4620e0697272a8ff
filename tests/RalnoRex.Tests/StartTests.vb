''' <summary>
''' The first-start unpack and the start of the main program, through modMain.Main.
''' </summary>
Public Class StartTests
    Inherits InstallFolderTest

    <Fact>
    Public Sub FirstStartUnpacksAndStartsMain_SecondStartOnlyStarts()
        ' The staged files are zipped into the archive and the stage folder is then deleted, so
        ' the archive is the only source of sub\data.txt.
        Dim cStage As String = zc_Folder & "_stage"
        z_AddMainProgram(Directory.CreateDirectory(cStage).FullName)
        z_Write(Path.Combine(cStage, "sub", "data.txt"), "data")
        ZipFile.CreateFromDirectory(cStage, "_ProgramFiles.evrerel")
        Directory.Delete(cStage, True)

        ' An empty list means the start opened no form.
        Assert.Empty(z_CloseForms(Sub() z_CallMain("Main")))

        Assert.Equal("data", File.ReadAllText(Path.Combine("sub", "data.txt")))
        Assert.True(Directory.Exists("model_sdf"))
        Assert.False(File.Exists("_ProgramFiles2.evrerel"))
        Assert.Equal({"MainProgram started in " & zc_Folder}, z_MainLog(1))

        ' The deleted file not coming back shows that the second start skips unpacking, while the
        ' log gaining a second line shows that it still starts the main program.
        File.Delete(Path.Combine("sub", "data.txt"))
        Assert.Empty(z_CloseForms(Sub() z_CallMain("Main")))
        Assert.False(File.Exists(Path.Combine("sub", "data.txt")))
        Assert.Equal(2, z_MainLog(2).Length)
    End Sub

    <Fact>
    Public Sub ArchiveThatIsNoZip_StopsMainBeforeStart()
        z_AddMainProgram(zc_Folder)
        File.WriteAllText("_ProgramFiles.evrerel", "not a zip")

        ' For an archive that is not a zip, z_Decomp returns the message text.
        Assert.Equal("软件初始化过程有误，需删除本软件后，重新安装！。", z_CallMain("z_Decomp"))

        ' Main then shows the modMain.Main form. The three-second wait finding an empty log shows
        ' that the main program never ran.
        Assert.Equal({"modMain.Main"}, z_CloseForms(Sub() z_CallMain("Main")))
        Assert.Empty(z_MainLog(1, 3))
    End Sub

    <Fact>
    Public Sub MissingIniOrMainProgram_ShowsMessageAndStartsNothing()
        ' The same prompt appears both with no RalnoRex.ini and with one that names a missing
        ' program.
        Assert.Equal({"modMain --提示"}, z_CloseForms(Sub() z_CallMain("Main")))

        File.WriteAllText("RalnoRex.ini", "Missing.exe")
        Assert.Equal({"modMain --提示"}, z_CloseForms(Sub() z_CallMain("Main")))
        Assert.Empty(z_MainLog(1, 3))
    End Sub

End Class
