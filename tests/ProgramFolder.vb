Imports System.Runtime.InteropServices

''' <summary>
''' The test host is started from the SDK's folder, so Application.StartupPath, which Mono takes from
''' the first command-line argument, would point there. This makes the program's own folder (the
''' test output, where the build copies GarmeTro.exe and its table files) the one it starts from.
''' </summary>
Public Module ProgramFolder
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    Public ReadOnly Path As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)

    ''' <summary>Starts as `GarmeTro.exe args…` from the program folder would.</summary>
    Public Sub StartAs(ParamArray args As String())
        Dim argv As New List(Of String) From {IO.Path.Combine(Path, "GarmeTro.exe")}
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray())
        IO.Directory.SetCurrentDirectory(Path)
    End Sub
End Module
