''' <summary>
''' Runs the application's own entry point against a written backup.ini, and shows a form without
''' one, checking the loaded settings, the timer, the tray icon and the Run registry value.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartShowsSettingsTurnsTimerOnAfterTheSetTimeAndAddsStartUpValue()
        File.WriteAllText(Path.Combine(Folder, "backup.ini"), "/data/mysql" & vbCrLf & "/backups" & vbCrLf & "100:00:00")
        Dim Seen As String = Nothing
        ' MyApplication.Main blocks in the message loop, so this timer reads the started form once
        ' and then closes it, letting Main return.
        Dim Look As New Timer With {.Interval = 100}
        AddHandler Look.Tick, Sub()
                                  Look.Stop()
                                  Dim Started As mysqlbackup.frmMain = mysqlbackup.My.MyProject.Forms.frmMain
                                  Seen = String.Join("|", Started.txtDBPath.Text, Started.txtBackupPath.Text, Started.dtpAutoTime.Text, Started.chkAuto.Checked, Started.tmrAuto.Enabled, Started.NotifyIcon1.Visible)
                                  Started.Close()
                              End Sub
        Look.Start()

        mysqlbackup.My.MyApplication.Main(New String() {})

        ' From 100:00:00 the leading 1 checks the box and turns the timer and tray icon on, and
        ' 00:00:00 is the time.
        Assert.Equal("/data/mysql|/backups|00:00:00|True|True|True", Seen)
        Assert.Equal(Folder & "\mysqlbackup.exe", RunValue())
    End Sub

    <Fact>
    Public Sub StartWithoutIniShowsDesignerTimeAndKeepsStartUpValue()
        Registry.LocalMachine.OpenSubKey(RunKey, True).SetValue("mysqlbackup", "/elsewhere/mysqlbackup.exe")
        Main.Show()
        Assert.Equal("||10:09:00|False|False", String.Join("|", Main.txtDBPath.Text, Main.txtBackupPath.Text, Main.dtpAutoTime.Text, Main.chkAuto.Checked, Main.tmrAuto.Enabled))
        Assert.Equal("/elsewhere/mysqlbackup.exe", RunValue())
    End Sub

End Class
