Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' A hand-held unit or the RS232 programmer, played by the test at the far end of a socat serial
''' pair whose near end the program lists as PortName. Each line the program sends is kept and
''' answered by Reply (Nothing: no answer). Needs the pty shim preloaded, as .ci/run does.
''' </summary>
Public Class Device
    Implements IDisposable
    Public Const PortName As String = "/dev/ttyUSB9"
    Private Const FarEnd As String = "/tmp/garmetro-test-device"
    Private ReadOnly Socat As Process
    Private ReadOnly Port As SerialPort
    Private ReadOnly Lines As New List(Of String)
    Public Reply As Func(Of String, String)

    Public Sub New(ByVal reply As Func(Of String, String))
        Me.Reply = reply
        RemoveLinks()
        Socat = Process.Start("socat", "pty,raw,echo=0,link=" & PortName & " pty,raw,echo=0,link=" & FarEnd)
        Dim until = DateTime.Now.AddSeconds(5)
        Do Until (IO.File.Exists(FarEnd) And IO.File.Exists(PortName)) Or DateTime.Now > until
            Thread.Sleep(20)
        Loop
        Port = New SerialPort(FarEnd, 9600, Parity.None, 8)
        Port.Open()
        Dim serving As New Thread(AddressOf Serve) With {.IsBackground = True}
        serving.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim line = Port.ReadTo(vbCr)
                SyncLock Lines
                    Lines.Add(line)
                End SyncLock
                Dim answer = Reply(line)
                If answer IsNot Nothing Then Port.Write(answer & vbCr)
            Loop
        Catch When Not Port.IsOpen
        End Try
    End Sub

    Public Function Received() As String()
        SyncLock Lines
            Return Lines.ToArray()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Port.Close()
        Socat.Kill()
        Socat.WaitForExit()
        RemoveLinks()
    End Sub

    ''' <summary>A killed socat leaves its links behind, and the next one could not make them.</summary>
    Private Shared Sub RemoveLinks()
        IO.File.Delete(PortName)
        IO.File.Delete(FarEnd)
    End Sub
End Class
