<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as a test installs it: its exe in a folder of its own under the temp folder, and
''' the registry in files made by the stubs' setup step, as the README's start command has it.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Process.Start("sh", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/setup-registry.sh""")).WaitForExit()
    End Sub

    ''' <summary>
    ''' My.Application.Info.DirectoryPath is the folder of the entry assembly, and a test host has
    ''' none, so Info is pointed at a copy of the exe in Folder.
    ''' </summary>
    Protected Sub New()
        Directory.CreateDirectory(Folder)
        File.Copy(GetType(mysqlbackup.frmMain).Assembly.Location, Path.Combine(Folder, "mysqlbackup.exe"))
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(mysqlbackup.My.Application, New ApplicationServices.AssemblyInfo(Assembly.LoadFile(Path.Combine(Folder, "mysqlbackup.exe"))))
    End Sub

    Protected Shared Function RunValue() As Object
        Return Registry.LocalMachine.OpenSubKey(RunKey).GetValue("mysqlbackup")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.OpenSubKey(RunKey, True).DeleteValue("mysqlbackup", False)
        Directory.Delete(Folder, True)
    End Sub

End Class
