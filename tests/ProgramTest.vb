<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as a test installs it: its exe in a folder of its own under the temp folder, and
''' the registry in files made by the stubs' setup step, as the README's start command has it.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly Main As New mysqlbackup.frmMain

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Process.Start("sh", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/setup-registry.sh") & """").WaitForExit()
    End Sub

    ''' <summary>
    ''' My.Application.Info.DirectoryPath is the folder of the entry assembly, and a test host has
    ''' none, so Info is pointed at a copy of the exe in Folder. The culture is the program's users'
    ''' one, whose long time pattern has no leading zero in the hour.
    ''' </summary>
    Protected Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("zh-CN")
        Directory.CreateDirectory(Folder)
        File.Copy(GetType(mysqlbackup.frmMain).Assembly.Location, Path.Combine(Folder, "mysqlbackup.exe"))
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(mysqlbackup.My.Application, New ApplicationServices.AssemblyInfo(Assembly.LoadFile(Path.Combine(Folder, "mysqlbackup.exe"))))
    End Sub

    ''' <summary>Raises an event as a user's action does, through the control's own On method.</summary>
    Protected Shared Sub Raise(ByVal Source As Object, ByVal OnMethod As String)
        Source.GetType().GetMethod(OnMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Source, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Runs Act and hands the modal window that it opens to Answer, which closes it.</summary>
    Protected Shared Sub Answering(ByVal Act As Action, ByVal Answer As Action(Of Form))
        Using Answerer As New Timer With {.Interval = 100}
            AddHandler Answerer.Tick, Sub()
                                          Dim Modal As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(Window) Window.Modal)
                                          If Modal IsNot Nothing Then Answer(Modal)
                                      End Sub
            Answerer.Start()
            Act()
        End Using
    End Sub

    ''' <summary>Runs Act and answers its message box with OK; gives the box's text, or Nothing.</summary>
    Protected Shared Function MessageOf(ByVal Act As Action) As String
        Dim Text As String = Nothing
        Answering(Act, Sub(Box)
                           Text = Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)
                           Box.Close()
                       End Sub)
        Return Text
    End Function

    Protected Shared Function RunValue() As Object
        Return Registry.LocalMachine.OpenSubKey(RunKey).GetValue("mysqlbackup")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        Registry.LocalMachine.OpenSubKey(RunKey, True).DeleteValue("mysqlbackup", False)
        Directory.Delete(Folder, True)
    End Sub

End Class
