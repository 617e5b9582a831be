''' <summary>
''' Presses the backup button and fires the auto-backup timer against a two-file data folder, then
''' opens the day's .rar as a zip to list its entries. ArchiveEntries gives a sorted, |-joined name
''' list, or Nothing until one readable archive exists. One test removes the WinRAR App Paths key
''' and restores it afterwards.
''' </summary>
Public Class BackupTests
    Inherits ProgramTest

    Private Const AppPathsKey As String = "Software\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe"
    Private ReadOnly Data As String = Path.Combine(Folder, "data")
    Private ReadOnly Backups As String = Path.Combine(Folder, "backups")

    Public Sub New()
        ' db1 nests a file one level down, so the archive must list t.frm by its name alone, not
        ' as db1/t.frm.
        Directory.CreateDirectory(Path.Combine(Data, "db1"))
        Directory.CreateDirectory(Backups)
        File.WriteAllText(Path.Combine(Data, "ibdata1"), "one")
        File.WriteAllText(Path.Combine(Data, "db1", "t.frm"), "two")
        Main.Show()
        Main.txtDBPath.Text = Data
        Main.txtBackupPath.Text = Backups
    End Sub

    ''' <summary>The entries of the day's archive, or Nothing while WinRAR has not written it.</summary>
    Private Function ArchiveEntries() As String
        Try
            ' Single throws when there are no .rar files or several, and opening a half-written
            ' archive throws too; both cases end in Nothing.
            Using Archive As ZipArchive = ZipFile.OpenRead(Directory.GetFiles(Backups, "*.rar").Single())
                Return String.Join("|", Archive.Entries.Select(Function(Entry) Entry.Name).OrderBy(Function(Name) Name))
            End Using
        Catch
            Return Nothing
        End Try
    End Function

    <Fact>
    Public Sub ManualBackupPacksEveryFileIntoTheDaysArchive()
        Dim Day As String = Format(Now, "yyyyMMdd")
        Assert.Equal("备份成功！", MessageOf(Sub() Raise(Main.cmdBackup, "OnClick")))
        Dim Archive As String = Path.GetFileName(Directory.GetFiles(Backups).Single())
        ' Day is read before the click and Now again after it, so a run that crosses midnight
        ' still matches.
        Assert.Contains(Archive, {Day & ".rar", Format(Now, "yyyyMMdd") & ".rar"})
        Assert.Equal("ibdata1|t.frm", ArchiveEntries())
    End Sub

    <Fact>
    Public Sub ManualBackupWithoutWinRarAsksToInstallItAndMakesNothing()
        Dim WinRar As Object = Registry.LocalMachine.OpenSubKey(AppPathsKey).GetValue("")
        Registry.LocalMachine.DeleteSubKey(AppPathsKey)
        Try
            Assert.Equal("请先安装WinRAR解压缩程序！", MessageOf(Sub() Raise(Main.cmdBackup, "OnClick")))
        Finally
            ' Restored in Finally so that later tests still find WinRAR.
            Registry.LocalMachine.CreateSubKey(AppPathsKey).SetValue("", WinRar)
        End Try
        Assert.Empty(Directory.GetFiles(Backups))
        Assert.False(Directory.Exists(Path.Combine(Folder, "Backup")))
    End Sub

    <Fact>
    Public Sub TimerBacksUpSilentlyOnlyAtTheSetTime()
        Main.dtpAutoTime.Value = Now.AddHours(12)
        Raise(Main.tmrAuto, "OnTick")
        Assert.False(Directory.Exists(Path.Combine(Folder, "Backup")))

        Main.dtpAutoTime.Value = Now
        Assert.Null(MessageOf(Sub() Raise(Main.tmrAuto, "OnTick")))
        ' The archive may still be being written after the tick returns, so this polls up to 300
        ' times at 100 ms, about 30 seconds.
        For Wait As Integer = 1 To 300
            If ArchiveEntries() = "ibdata1|t.frm" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("ibdata1|t.frm", ArchiveEntries())
    End Sub

End Class
