' Backs up a folder by copying it into a Backup folder beside the executable, then running the
' archiver registered under App Paths to pack that copy into a date-named .rar file in the chosen
' destination. The save button writes the source path, destination path and auto-backup setting to
' backup.ini, and load reads them back into the controls. The form's text boxes are the shared
' state that both the manual and the timed backup read from. When auto-backup is on, a timer
' compares the clock to the picker's time and starts an unattended backup. On load the form also
' registers itself to run at startup and hides to the tray.
Imports Microsoft.Win32

Public Class frmMain

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ' With errors resumed, a missing App Paths key leaves MyKey as Nothing, so the calls after
        ' it fail silently and WinRarPath stays Nothing. Nothing compares equal to "" below, so
        ' the user gets the install prompt instead of an exception.
        On Error Resume Next

        Dim WinRarPath As String
        Dim BackupPath As String
        Dim ExecCmd As String, RarName As String
        Dim DBPath As String

        ExecCmd = ""
        '取得源路径
        DBPath = txtDBPath.Text
        '取得目的路径
        BackupPath = txtBackupPath.Text

        Dim MyKey As RegistryKey

        MyKey = Registry.LocalMachine
        MyKey = MyKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe", False)
        WinRarPath = MyKey.GetValue("")
        MyKey.Close()

        If WinRarPath = "" Then
            MsgBox("请先安装WinRAR解压缩程序！", MsgBoxStyle.Information, "系统提示")
            Exit Sub
        End If

        ' The name is year, month and day as eight digits, so every backup made on one day targets
        ' the same archive name.
        RarName = FormatDate(Today) & ".rar"

        ' This overwrites files already in the staging folder. Files removed from the source since
        ' an earlier run stay there and are archived too.
        My.Computer.FileSystem.CopyDirectory(DBPath, My.Application.Info.DirectoryPath & "\Backup", True)

        ' Each path is quoted so spaces survive, and -ep stores the files without their folder
        ' paths.
        ExecCmd = """" & WinRarPath & """ a -ep """ & BackupPath & "\" & RarName & """ """ & My.Application.Info.DirectoryPath & "\Backup"""

        ' With Wait set, Shell returns 0 once the process has finished, so the file check runs
        ' only after archiving. The archive's existence, not the exit code, decides the message.
        If Shell(ExecCmd, AppWinStyle.Hide, True) = 0 Then
            If My.Computer.FileSystem.FileExists(BackupPath & "\" & RarName) Then
                MsgBox("备份成功！", MsgBoxStyle.Information, "系统提示")
            Else
                MsgBox("备份失败！", MsgBoxStyle.Information, "系统提示")
            End If
        End If

    End Sub

    Private Sub AddRunKey()
        On Error Resume Next

        Dim MyKey As RegistryKey
        Dim RegStr As String

        MyKey = Registry.LocalMachine
        MyKey = MyKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\run", True)
        RegStr = MyKey.GetValue("mysqlbackup")

        ' The value is only written when none exists, so an existing entry pointing to another
        ' location is left unchanged.
        If RegStr = "" Then
            MyKey.SetValue("mysqlbackup", My.Application.Info.DirectoryPath & "\mysqlbackup.exe") '添加启动项

        End If
        MyKey.Close()

    End Sub

    Private Sub txtDBPath_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDBPath.DoubleClick
        If dlgFold.ShowDialog() = DialogResult.OK Then txtDBPath.Text = dlgFold.SelectedPath
    End Sub

    Private Sub txtBackupPath_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBackupPath.DoubleClick
        If dlgFold.ShowDialog() = DialogResult.OK Then txtBackupPath.Text = dlgFold.SelectedPath
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim DBPath As String, BackupPath As String, AutoTime As String

        '取得源路径
        DBPath = txtDBPath.Text
        '取得目的路径
        BackupPath = txtBackupPath.Text
        '取得自动备份的时间参数
        AutoTime = dtpAutoTime.Text

        If DBPath = "" Then
            MsgBox("请选择源路径！", MsgBoxStyle.Information, "系统提示")
            txtDBPath.Focus()
        ElseIf BackupPath = "" Then
            MsgBox("请选择备份路径！", MsgBoxStyle.Information, "系统提示")
            txtBackupPath.Focus()
        Else
            ' The file holds three lines: the source path, the destination path, and the check
            ' state's numeric value joined directly to the time text. For example, Checked with
            ' "08:30:00" gives "108:30:00". The first write replaces the file and the next two
            ' append.
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\backup.ini", DBPath & vbCrLf, False) '以覆盖的方式写入内容

            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\backup.ini", BackupPath & vbCrLf, True)

            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\backup.ini", chkAuto.CheckState & AutoTime, True)
        End If

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim IniText As String, IniContent() As String

        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\backup.ini") Then
            '从配置文件中分别取出源路径，目的路径，还有自动备份时间
            IniText = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\backup.ini")
            ' RemoveEmptyEntries drops blank lines. The code below expects at least three entries,
            ' and errors are not trapped in this handler.
            IniContent = IniText.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)

            txtDBPath.Text = IniContent(0)
            txtBackupPath.Text = IniContent(1)
            ' This splits the third line back apart: the first character is the check state digit
            ' and the rest is the time, reversing the format written by cmdSave_Click.
            dtpAutoTime.Text = IniContent(2).Substring(1)
            chkAuto.CheckState = IniContent(2).Substring(0, 1)
        End If

        If chkAuto.CheckState = CheckState.Checked Then
            '开启自动备份，开启计时器
            ' The timer starts even if today's set time has passed; the next backup is then tomorrow's.
            tmrAuto.Enabled = True
        End If

        AddRunKey()  '在启动项注册表中添加本程序
        '启动程序开启图标
        cmdTray_Click(sender, e)

    End Sub

    Private Sub cmdTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTray.Click
        '主窗体隐藏
        NotifyIcon1.Visible = True
        NotifyIcon1.Text = "朗玉数据备份工具"

        Me.Hide()

    End Sub

    Public Sub AddTray()
        NotifyIcon1.Visible = True
        NotifyIcon1.Text = "朗玉数据备份工具"

        ' Unlike cmdTray_Click, this also removes the taskbar button, which
        ' NotifyIcon1_DoubleClick restores.
        Me.ShowInTaskbar = False
        Me.Hide()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        '点击图标后主窗体重新显示
        NotifyIcon1.Visible = False
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True

    End Sub

    Public Function FormatDate(ByVal DateValue) As String
        FormatDate = Format(DateValue, "yyyyMMdd")
    End Function

    Private Sub tmrAuto_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAuto.Tick
        Dim TriggerTime As String
        Dim NowTime As String

        ' A match needs the picker's text to begin with the same two-digit, 24-hour form that
        ' NowTime uses.
        TriggerTime = dtpAutoTime.Text
        NowTime = Format(Now, "HH:mm:ss")

        ' The hour and minute are compared, so the backup runs on the one tick in the set minute.
        If NowTime.Substring(0, 5) = TriggerTime.Substring(0, 5) Then
            Call Backup()
        End If

    End Sub

    ''' <summary>
    ''' These are the same steps as cmdBackup_Click but without the install check or result message.
    ''' Shell does not wait here, so the timer tick returns at once while archiving runs, and
    ''' nothing reports success or failure.
    ''' </summary>
    Private Sub Backup()
        On Error Resume Next

        Dim WinRarPath As String
        Dim BackupPath As String
        Dim ExecCmd As String, RarName As String
        Dim DBPath As String

        ExecCmd = ""
        '取得源路径
        DBPath = txtDBPath.Text
        '取得目的路径
        BackupPath = txtBackupPath.Text

        Dim MyKey As RegistryKey

        MyKey = Registry.LocalMachine
        MyKey = MyKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe", False)
        WinRarPath = MyKey.GetValue("")
        MyKey.Close()

        RarName = FormatDate(Today) & ".rar"

        My.Computer.FileSystem.CopyDirectory(DBPath, My.Application.Info.DirectoryPath & "\Backup", True)

        ExecCmd = """" & WinRarPath & """ a -ep """ & BackupPath & "\" & RarName & """ """ & My.Application.Info.DirectoryPath & "\Backup"""

        Shell(ExecCmd, AppWinStyle.Hide)

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error Resume Next

        Dim MyKey As RegistryKey
        Dim RegStr As String

        MyKey = Registry.LocalMachine
        MyKey = MyKey.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\run", True)
        RegStr = MyKey.GetValue("mysqlbackup")

        ' The value is deleted only when present and non-empty, so a second click does nothing.
        If RegStr <> "" Then
            MyKey.DeleteValue("mysqlbackup")
        End If
        MyKey.Close()

    End Sub

    ''' <summary>
    ''' This fires when the MinimumSize property changes, not when the window is minimized; AddTray
    ''' then hides the form.
    ''' </summary>
    Private Sub frmMain_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
        '隐藏主窗体
        AddTray()

    End Sub
End Class
