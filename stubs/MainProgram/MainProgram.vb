''' <summary>
''' Stand-in for the product's real main program, which is not in this repository. RalnoRex starts
''' it as RalnoRex.ini names it; it says that it started and in which folder, on its output and in
''' MainProgram.log in its working folder.
''' </summary>
Module MainProgram

    Sub Main()
        Dim cMess As String = "MainProgram started in " & IO.Directory.GetCurrentDirectory()

        Console.WriteLine(cMess)
        IO.File.AppendAllText("MainProgram.log", cMess & Environment.NewLine)
    End Sub

End Module
