Module modPkzip

    ''' <summary>
    ''' Unpacks a zip archive into cDestFolder, keeping its sub-folders and replacing files already
    ''' there. Returns the number of files unpacked, or -1 when the archive is not a zip.
    ''' </summary>
    Public Function DeCompress(ByVal cZipName As String, ByVal cDestFolder As String, ByVal nFlag As Integer) As Integer
        Dim nCount As Integer = 0
        Dim cFileName As String

        Try
            Using oZip As ZipArchive = ZipFile.OpenRead(cZipName)
                For Each oEntry As ZipArchiveEntry In oZip.Entries
                    cFileName = Path.Combine(cDestFolder, oEntry.FullName)
                    If oEntry.Name = "" Then
                        Directory.CreateDirectory(cFileName)
                    Else
                        Directory.CreateDirectory(Path.GetDirectoryName(cFileName))
                        oEntry.ExtractToFile(cFileName, True)
                        nCount += 1
                    End If
                Next
            End Using
        Catch ex As InvalidDataException
            Return -1
        End Try

        Return nCount
    End Function

End Module
