''' <summary>
''' Covers saving and reloading the form's settings, the checks on empty folder boxes, folder
''' picking by double-click, the tray and the startup value. Settings live in backup.ini beside the
''' exe copy as three CRLF-separated lines, and a second frmMain, shown fresh, reads them back.
''' Modal windows are answered through Answering and MessageOf.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    <Fact>
    Public Sub SaveWritesThreeLinesThatTheNextStartRestores()
        Main.Show()
        Main.txtDBPath.Text = "/data/mysql"
        Main.txtBackupPath.Text = "/backups"
        Main.chkAuto.Checked = True
        Main.dtpAutoTime.Text = "22:15:30"
        Raise(Main.cmdSave, "OnClick")
        ' The third line is the auto flag followed by the time: Checked True gives 1, so 1 plus
        ' 22:15:30 makes 122:15:30.
        Assert.Equal("/data/mysql" & vbCrLf & "/backups" & vbCrLf & "122:15:30", File.ReadAllText(Path.Combine(Folder, "backup.ini")))

        Using Restarted As New mysqlbackup.frmMain
            Restarted.Show()
            Assert.Equal("/data/mysql|/backups|22:15:30|True", String.Join("|", Restarted.txtDBPath.Text, Restarted.txtBackupPath.Text, Restarted.dtpAutoTime.Text, Restarted.chkAuto.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWithAnEmptyFolderSaysWhichAndWritesNothing()
        Main.Show()
        ' Focus starts on the backup box, so the later assertion shows that the empty-source check
        ' moved it to the source box.
        Main.ActiveControl = Main.txtBackupPath
        Assert.Equal("请选择源路径！", MessageOf(Sub() Raise(Main.cmdSave, "OnClick")))
        Assert.Same(Main.txtDBPath, Main.ActiveControl)

        Main.txtDBPath.Text = "/data/mysql"
        Assert.Equal("请选择备份路径！", MessageOf(Sub() Raise(Main.cmdSave, "OnClick")))
        Assert.False(File.Exists(Path.Combine(Folder, "backup.ini")))
    End Sub

    <Fact>
    Public Sub DoubleClickOnAFolderBoxPutsTheChosenFolderInIt()
        Main.Show()
        For Each Box As TextBox In {Main.txtDBPath, Main.txtBackupPath}
            ' Each box gets its own new folder, and FullName lets Text be compared exactly.
            Dim Chosen As String = Directory.CreateDirectory(Path.Combine(Folder, Box.Name)).FullName
            Answering(Sub() Raise(Box, "OnDoubleClick"), Sub(Dialog)
                                                             Main.dlgFold.SelectedPath = Chosen
                                                             Dialog.AcceptButton.PerformClick()
                                                         End Sub)
            Assert.Equal(Chosen, Box.Text)
        Next
    End Sub

    <Fact>
    Public Sub TrayHidesTheWindowAndItsIconBringsItBack()
        Main.Show()
        Raise(Main.cmdTray, "OnClick")
        Assert.Equal("False|True", String.Join("|", Main.Visible, Main.NotifyIcon1.Visible))

        Raise(Main.NotifyIcon1, "OnDoubleClick")
        Assert.Equal("True|Normal|True|False", String.Join("|", Main.Visible, Main.WindowState, Main.ShowInTaskbar, Main.NotifyIcon1.Visible))

        ' Changing MinimumSize resizes the form, and with the window shown and Normal, that sends
        ' it back to the tray.
        Main.MinimumSize = Main.Size
        Assert.Equal("False|False|True", String.Join("|", Main.Visible, Main.ShowInTaskbar, Main.NotifyIcon1.Visible))
    End Sub

    <Fact>
    Public Sub CloseStartUpDeletesTheValueAndDoesNothingWithoutIt()
        Main.Show()
        Assert.NotNull(RunValue())
        Raise(Main.cmdDelete, "OnClick")
        Assert.Null(RunValue())
        ' A second click, with the value already gone, must neither throw nor recreate it.
        Raise(Main.cmdDelete, "OnClick")
        Assert.Null(RunValue())
    End Sub

End Class
