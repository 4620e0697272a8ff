' Launcher startup: Main unpacks the bundled program archive on first run, then applies any fully
' downloaded update, then starts the program named in an ini file. An unpack error stops Main
' before the update and the launch. A failed update restores the backed-up files and continues
' with the old version. All paths resolve against the current working directory, either explicitly
' or as relative paths.
Imports System.IO

Module modMain

    Public Sub Main()
        Dim cResultErr As String

        cResultErr = z_Decomp()  '解压缩
        ' An empty string means unpacking succeeded or was not needed.
        If cResultErr <> "" Then
            MessageBox.Show(cResultErr, "modMain.Main", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        z_Update()  '升级功能
        z_MainRun()  '运行主程序
    End Sub

    '解压缩
    Private Function z_Decomp() As String
        Const cZipFolder As String = "model_sdf"
        Dim cDestFolder As String = Directory.GetCurrentDirectory
        Dim cZipName As String = cDestFolder & Path.DirectorySeparatorChar & "_ProgramFiles.evrerel"
        Dim cZipName_Temp As String
        Dim nResult As Integer

        ' The model_sdf folder marks a finished first run. It is created once unpacking succeeds, so
        ' after a failed unpack the next start unpacks again.
        If Directory.Exists(cZipFolder) = False Then
            If File.Exists(cZipName) = True Then
                Try
                    ' Unpacking works on a copy, so the original archive is never consumed. The
                    ' copy is deleted only after a non-negative result.
                    cZipName_Temp = cDestFolder & Path.DirectorySeparatorChar & "_ProgramFiles2.evrerel"
                    File.Copy(cZipName, cZipName_Temp, True)
                    nResult = modPkzip.DeCompress(cZipName_Temp, cDestFolder, 0)
                    ' Any negative result from DeCompress counts as failure. The marker folder is
                    ' not created, so unpacking runs again next start.
                    If nResult >= 0 Then
                        Directory.CreateDirectory(cZipFolder)
                        File.Delete(cZipName_Temp)
                    Else
                        Return "软件初始化过程有误，需删除本软件后，重新安装！。"
                    End If
                Catch ex As Exception
                    Return "解压缩过程有误！" & vbCrLf & ex.Message
                End Try
            End If
        End If


        Return ""
    End Function

    '运行主程序
    Private Sub z_MainRun()
        Dim cMainName As String

        cMainName = z_GetMainName()  '获取主程序名
        If cMainName Is Nothing OrElse cMainName = "" Then Exit Sub

        ' Main returns after starting the process, so the launcher exits while the started program
        ' keeps running.
        Process.Start(cMainName)
    End Sub

    '升级功能
    Private Function z_Update() As Integer
        Dim cUpdatePath As String
        Dim nResult As Integer = 0
        Dim cResult As String
        Dim cUpdatePath_old As String

        cUpdatePath = modGlobal.conUpdateFolder
        Dim cUpdateOk As String = cUpdatePath & Path.DirectorySeparatorChar & modGlobal.conDownOkFile
        cUpdatePath_old = "EvrerelUpdate_old"

        Try
            If File.Exists(cUpdateOk) Then
                ' The previous backup is wiped, so the backup folder holds only files replaced by
                ' this update.
                If Directory.Exists(cUpdatePath_old) Then
                    Directory.Delete(cUpdatePath_old, True)              '临时， 4/27/2016
                End If
                Directory.CreateDirectory(cUpdatePath_old)

                Dim filePaths() As String = Directory.GetFiles(cUpdatePath, "*.*", SearchOption.AllDirectories)
                ' An empty update folder leaves nResult at 0, so no message, cleanup or restore
                ' follows.
                If filePaths Is Nothing OrElse filePaths.Length <= 0 Then Exit Try
                nResult = 1

                Dim cPathPrefix As String = cUpdatePath & Path.DirectorySeparatorChar
                Dim nF As Integer
                Dim cFolderName, cFileName As String

                For Each cFilePath As String In filePaths
                    ' GetFiles returns paths that begin with the relative folder name, so the
                    ' prefix normally sits at position 0.
                    nF = cFilePath.IndexOf(cPathPrefix)
                    If nF >= 0 Then
                        ' Example: "EvrerelUpdate_new\sub\a.dll" gives "sub\a.dll", installed
                        ' under the current directory and backed up to
                        ' "EvrerelUpdate_old\sub\a.dll".
                        cFileName = cFilePath.Substring(nF + cPathPrefix.Length)
                        ' Only a marker at the top level of the update folder matches and is not
                        ' installed.
                        If cFileName = modGlobal.conDownOkFile Then
                            Continue For
                        End If

                        cFolderName = Path.GetDirectoryName(cUpdatePath_old & Path.DirectorySeparatorChar & cFileName)
                        If cFolderName <> "" Then
                            If Directory.Exists(cFolderName) = False Then
                                Directory.CreateDirectory(cFolderName)
                            End If
                        End If

                        ' Each existing file is backed up before it is replaced, so z_Restore can
                        ' copy it back.
                        If File.Exists(cFileName) Then
                            File.Copy(cFileName, cUpdatePath_old & Path.DirectorySeparatorChar & cFileName, True)
                            File.Delete(cFileName)
                        End If

                        cFolderName = Path.GetDirectoryName(cFileName)
                        If cFolderName <> "" Then
                            If Directory.Exists(cFolderName) = False Then
                                Directory.CreateDirectory(cFolderName)
                            End If
                        End If
                        File.Copy(cFilePath, cFileName, True)
                    End If
                Next
            End If
        Catch ex As Exception
            nResult = -1
        End Try

        If nResult = -1 Then
            MessageBox.Show("升级操作有误，升级操作被取消！，可能因为运行了本软件的多个进程。" & vbCrLf & "将继续运行未升级前的版本。" & vbCrLf & vbCrLf & "注：下次启动本软件时，会重新执行升级操作。", "升级提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            z_Restore(cUpdatePath_old)
        ElseIf nResult = 1 Then

            cResult = ""
            Dim cUpdateMess As String = cUpdatePath & Path.DirectorySeparatorChar & "UpdateMess.txt"
            If File.Exists(cUpdateMess) Then
                cResult = "本软件已完成升级操作。" & vbCrLf & _
                    File.ReadAllText(cUpdateMess, System.Text.Encoding.Default).TrimEnd()
            End If
            If cResult <> "" Then
                cResult &= vbCrLf & vbCrLf & "备注：如果升级后运行有问题，恢复旧版方法如下：" & vbCrLf & "将软件安装目录 EvrerelUpdate_old 子文件夹内的全部文件重新拷贝到软件安装目录中即可。"
                Dim otForm As forCommMess = New forCommMess("升级信息", cResult, 1)
                otForm.ShowDialog()
            End If

            ' Deleting the update folder removes the marker, so the same update is not applied
            ' again. After a failure the folder is kept and the next start retries.
            Directory.Delete(cUpdatePath, True)
        End If

        Return nResult
    End Function

    ''' <summary>
    ''' Copies backed-up files over the current ones. Files that the update added without replacing
    ''' anything are left in place. A file that cannot be replaced, such as one locked by a running
    ''' instance, is skipped, and the backup folder is then kept.
    ''' </summary>
    Private Sub z_Restore(ByVal cUpdatePath_old As String)
        If IO.Directory.Exists(cUpdatePath_old) = False Then Exit Sub
        Dim nFailed As Integer = 0

        Dim filePaths() As String = Directory.GetFiles(cUpdatePath_old, "*.*", SearchOption.AllDirectories)
        If filePaths IsNot Nothing AndAlso filePaths.Length > 0 Then
            Dim cPathPrefix As String = cUpdatePath_old & Path.DirectorySeparatorChar
            Dim nF As Integer
            Dim cFileName As String

            For Each cFilePath As String In filePaths
                ' Stripping the backup folder prefix gives the file's path relative to the current
                ' directory, which is where it is copied back.
                nF = cFilePath.IndexOf(cPathPrefix)
                If nF >= 0 Then
                    cFileName = cFilePath.Substring(nF + cPathPrefix.Length)
                    Try
                        File.Copy(cFilePath, cFileName, True)
                    Catch ex As Exception
                        nFailed += 1
                    End Try
                End If
            Next
        End If

        ' Any failed copy keeps the backups for a manual restore.
        If nFailed = 0 Then Directory.Delete(cUpdatePath_old, True)
    End Sub

    ''' <summary>
    ''' The whole ini file, trimmed, is taken as the path of the program to launch. Every error
    ''' shows a message and returns Nothing.
    ''' </summary>
    Private Function z_GetMainName() As String
        Const cIniName As String = "RalnoRex.ini"
        Dim cMainName As String

        cMainName = Nothing
        If IO.File.Exists(cIniName) = False Then
            MessageBox.Show(cIniName & " --文件不存在！", "modMain --提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return Nothing
        End If

        Try
            ' Encoding.Default reads the file in the system's ANSI code page.
            Dim readfile As StreamReader = New StreamReader(cIniName, System.Text.Encoding.Default)
            cMainName = readfile.ReadToEnd
            readfile.Close()
        Catch ex As Exception
            MessageBox.Show(cIniName & " --文件有误！", "modMain --提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return Nothing
        End Try

        ' Trimming drops a trailing line break, so a one-line file ending in a newline still names
        ' a valid path.
        cMainName = cMainName.Trim()
        ' An empty or missing path returns Nothing, so z_MainRun starts nothing.
        If cMainName = "" OrElse IO.File.Exists(cMainName) = False Then
            MessageBox.Show(cMainName & " --主程序文件不存在！", "modMain --提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return Nothing
        End If

        Return cMainName
    End Function

End Module
