' DimmerDevice: a stand-in for the hardware that GarmeTro programs, at the device end of a socat
' pseudo-terminal pair: a Chronosense or a Dynadimmer hand-held unit on the USB PC cable, or the
' Dynadimmer RS232 programmer with its memory slots A, B and C. It answers the protocol that the
' program's callers use (shared/PLAN.md) and prints each line it receives and each record it stores.
'   mono DimmerDevice.exe chronosense|dynadimmer|programmer [device end, default /tmp/dimmer-device]
' Lines typed on standard input: remove (no unit on the cable), insert NAME (a fresh unit holding
' the default schedule named NAME), temp HH (the highest temperature reading, two hex digits).
Module DimmerDevice
    Private Mode As String
    Private Port As SerialPort
    Private ReadOnly Gate As New Object
    Private Attached As Boolean
    Private ReadOnly Records As New Dictionary(Of String, String)
    Private MaxTemperature As String = "78"

    Sub Main(ByVal args As String())
        Mode = args(0)
        Port = New SerialPort(If(args.Length > 1, args(1), "/tmp/dimmer-device"), 9600, Parity.None, 8)
        Port.Open()
        Insert("NEW UNIT")
        Dim serving As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        serving.Start()
        Console.WriteLine(Mode & " ready on " & Port.PortName & "; type remove, insert NAME or temp HH")
        Dim typed As String = Console.ReadLine()
        Do While typed IsNot Nothing
            Dim words = typed.Trim().Split(New Char() {" "c}, 2)
            SyncLock Gate
                Select Case words(0)
                    Case "remove"
                        Attached = False
                        Console.WriteLine("unit removed")
                    Case "insert"
                        Insert(If(words.Length > 1, words(1), "NEW UNIT"))
                    Case "temp"
                        MaxTemperature = Right("0" & words(words.Length - 1), 2)
                        Console.WriteLine("highest temperature reading " & MaxTemperature)
                End Select
            End SyncLock
            typed = Console.ReadLine()
        Loop
        Port.Close()
    End Sub

    ''' <summary>A fresh unit, or a programmer whose slots all hold the default schedule.</summary>
    Private Sub Insert(ByVal name As String)
        Attached = True
        Dim record As String
        If Mode = "chronosense" Then
            record = Left(name & Space(16), 16) & ",TO,793,874,0201FFFF"
        Else
            record = Left(name & New String("-"c, 16), 16) & ",F8,634,80,78D,80,86E,80,940,F8,0201FFFF"
        End If
        For Each slot In {"", "A", "B", "C"}
            Records(slot) = record
        Next
        Console.WriteLine("unit inserted: " & record)
    End Sub

    Private Sub Store(ByVal slot As String, ByVal record As String)
        Records(slot) = record
        Console.WriteLine("stored" & If(slot = "", "", " in slot " & slot) & ": " & record)
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim line = Port.ReadTo(vbCr)
                Console.WriteLine("received: " & line)
                SyncLock Gate
                    Dim reply = Answer(line)
                    If reply IsNot Nothing Then Port.Write(reply & vbCr)
                End SyncLock
            Loop
        Catch ex As Exception When Not Port.IsOpen
        End Try
    End Sub

    ''' <summary>The reply to one line, without its CR; Nothing where the device stays silent.</summary>
    Private Function Answer(ByVal line As String) As String
        If Mode = "programmer" Then
            If line.StartsWith("$PROG") Then Return "Dynadimmer flex programmer V0.1"
            If line.StartsWith("TXT_") Then Return "OK"
            If line.StartsWith(";PUT,") And line.Length > 7 Then Store(line.Substring(5, 1), line.Substring(7))
            If line.StartsWith(";GET,") And Records.ContainsKey(Mid(line, 6)) Then Return Mid(line, 6) & "," & Records(Mid(line, 6))
            Return Nothing
        End If
        ' With no unit on the cable only the cable answers, in four characters and the CR.
        If Not Attached Then Return "#NUL"
        Dim command = line.TrimStart(";"c)
        Dim body As String
        If command.StartsWith("PUT,") Then
            Store("", command.Substring(4))
            Return Nothing
        ElseIf command = "GET" Then
            body = Records("")
        ElseIf Mode <> "chronosense" Then
            Return Nothing
        Else
            Select Case command
                Case "VER" : body = "CHRONO-100 V11 03"
                Case "DAT" : body = "Jan 10 2025"
                Case "UID" : body = "0012,0034,07,LOT00000000042"
                Case "TEM" : body = MaxTemperature
                Case "ATE MODE" : body = "ATE ON"
                Case Else : Return Nothing
            End Select
        End If
        ' A six-character header comes before the fields, as the program cuts them.
        Return "#" & Left(command, 3) & ": " & body
    End Function
End Module
