<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test inside a new install folder, made the current folder as a user's start makes it.
''' </summary>
Public MustInherit Class InstallFolderTest
    Implements IDisposable

    Private ReadOnly zc_OldFolder As String = Directory.GetCurrentDirectory()
    Protected ReadOnly zc_Folder As String = Path.Combine(Path.GetTempPath(), "RalnoRexTest_" & Guid.NewGuid().ToString("N"))

    Sub New()
        Directory.CreateDirectory(zc_Folder)
        Directory.SetCurrentDirectory(zc_Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(zc_OldFolder)
        Directory.Delete(zc_Folder, True)
    End Sub

    ''' <summary>
    ''' Calls a procedure of modMain by name, private ones included.
    ''' </summary>
    Protected Shared Function z_CallMain(ByVal cName As String, ByVal ParamArray oArgs() As Object) As Object
        Dim oMain As Type = GetType(RalnoRex.modGlobal).Assembly.GetType("RalnoRex.modMain")
        Return oMain.GetMethod(cName, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, oArgs)
    End Function

    ''' <summary>
    ''' Runs oAction while a timer closes each form it opens. Returns each form's title, with the
    ''' text of its edit box after "|" where it has one.
    ''' </summary>
    Protected Shared Function z_CloseForms(ByVal oAction As Action) As List(Of String)
        Dim oSeen As New List(Of String)

        Using oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick,
                Sub()
                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        Dim oBox() As Control = oForm.Controls.Find("CjEditBox1", True)
                        oSeen.Add(oForm.Text & If(oBox.Length > 0, "|" & oBox(0).Text, ""))
                        oForm.Close()
                    Next
                End Sub
            oTimer.Start()
            oAction()
        End Using
        Return oSeen
    End Function

    ''' <summary>
    ''' Writes a file under the install folder, making its sub-folders.
    ''' </summary>
    Protected Shared Sub z_Write(ByVal cName As String, ByVal cText As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(cName)))
        File.WriteAllText(cName, cText)
    End Sub

    ''' <summary>
    ''' Puts the stand-in main program into the folder and a RalnoRex.ini naming it.
    ''' </summary>
    Protected Shared Sub z_AddMainProgram(ByVal cFolder As String)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MainProgram.exe"), Path.Combine(cFolder, "MainProgram.exe"))
        File.WriteAllText(Path.Combine(cFolder, "RalnoRex.ini"), "  MainProgram.exe " & vbCrLf)
    End Sub

    ''' <summary>
    ''' The stand-in main program's log once it holds nLines lines, or what it holds after nSeconds.
    ''' </summary>
    Protected Shared Function z_MainLog(ByVal nLines As Integer, Optional ByVal nSeconds As Integer = 20) As String()
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Dim cLines() As String = {}

        Do While cLines.Length < nLines AndAlso oWatch.Elapsed.TotalSeconds < nSeconds
            Threading.Thread.Sleep(100)
            If File.Exists("MainProgram.log") Then cLines = File.ReadAllLines("MainProgram.log")
        Loop
        Return cLines
    End Function

End Class
