' Stand-in for WinRAR's command line, for the one command that mysqlbackup gives it:
'   WinRAR.exe a -ep <archive> <folder>
' Every file under <folder> goes into <archive> under its file name alone, replacing an entry of
' the same name. The archive it writes is a zip file, whatever its name says.
Module WinRAR

    Sub Main(ByVal Args() As String)
        Using Archive As ZipArchive = ZipFile.Open(Args(2), ZipArchiveMode.Update)
            For Each FileName As String In Directory.GetFiles(Args(3), "*", SearchOption.AllDirectories)
                Dim Entry As ZipArchiveEntry = Archive.GetEntry(Path.GetFileName(FileName))
                If Entry IsNot Nothing Then Entry.Delete()
                Archive.CreateEntryFromFile(FileName, Path.GetFileName(FileName))
            Next
        End Using
    End Sub

End Module
