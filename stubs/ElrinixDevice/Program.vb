' Stand-in for one ELRINIX device, written from what QuadeNix sends and reads. It runs in the
' device's namespace of stubs/device-network and prints a line for each request it takes.
' Usage: mono ElrinixDevice.exe INTERFACE (the interface whose address Set ELRINIX IP moves)
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Answers on three ports, each served by a background thread, with the main thread accepting TCP
''' sessions and each session getting its own thread. UDP 30718 replies to a search with the MAC,
''' and an IP-SETUP request whose last two MAC bytes match moves the interface's address through ip
''' commands. Each TCP 9999 session edits its own copy of Saved, which replaces the shared array
''' under Lock only on choice 9. UDP 10001 stores &amp;key=value: commands in Panel. Its answers go
''' to the remote address and port last saved through the menu, not to the sender.
''' </summary>
Module Program
    ' A made-up MAC; the search answer carries it in bytes 24 to 29.
    ReadOnly Mac As Byte() = {&H0, &H1B, &H5, &HA3, &HB4, &HC5}
    Dim InterfaceName As String
    ReadOnly Lock As New Object()

    ' Channel 1's setup values in the order its prompts walk them: seven values, the remote
    ' address's four octets (7 to 10), the remote port (11), four more values. The remote
    ' address and port are where the panel's answers go.
    ReadOnly Names As String() = {"Channel mode", "Local port", "Data bits", "Parity", "Stop bits", "Idle timeout", "Retries",
                                  "", "", "", "", "", "Pack mode", "Pack timer", "End char 1", "End char 2"}
    Dim Saved As Integer() = {1, 10001, 8, 0, 1, 30, 3, 198, 51, 100, 250, 48630, 0, 10, 13, 10}

    ' What the panel's commands set, by key.
    ReadOnly Panel As New Dictionary(Of String, String) From {
        {"VID", "0000"}, {"SID", "0000"}, {"1CN", ""}, {"2CN", ""}, {"3CN", ""}, {"4CN", ""},
        {"5CN", ""}, {"6CN", ""}, {"7CN", ""}, {"8CN", ""}, {"CC", "1"}}

    Sub Main(ByVal args As String())
        InterfaceName = args(0)
        Start(AddressOf SearchPort)
        Start(AddressOf PanelPort)
        Dim listener As New TcpListener(IPAddress.Any, 9999)
        listener.Start()
        Console.WriteLine("device: MAC " & MacText() & ", listening on UDP 30718, TCP 9999, UDP 10001")
        Do
            Dim session As TcpClient = listener.AcceptTcpClient()
            Start(Sub() SetupSession(session))
        Loop
    End Sub

    Private Sub Start(ByVal work As ThreadStart)
        Dim worker As New Thread(work)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Function MacText() As String
        Return BitConverter.ToString(Mac).Replace("-", ":")
    End Function

#Region "UDP 30718: search and new address"
    Private Sub SearchPort()
        Dim udp As New UdpClient(30718)
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim data As Byte() = udp.Receive(sender)
            If data.Length = 4 AndAlso data(3) = &HF6 Then
                Console.WriteLine("30718: search from " & sender.ToString())
                Dim answer(29) As Byte
                answer(3) = &HF7
                Array.Copy(Mac, 0, answer, 24, 6)
                udp.Send(answer, answer.Length, sender)
            ElseIf data.Length = 20 AndAlso data(3) = &HFC AndAlso Encoding.ASCII.GetString(data, 4, 8) = "IP-SETUP" AndAlso
                   data(14) = Mac(4) AndAlso data(15) = Mac(5) Then
                Dim address As String = String.Join(".", data(16), data(17), data(18), data(19))
                Console.WriteLine("30718: new address " & address & " from " & sender.ToString())
                ' As on a restart, the interface takes the new address; the default route through
                ' the pair still reaches the computer from any address.
                Run("ip", "addr flush dev " & InterfaceName)
                Run("ip", "addr add " & address & "/24 dev " & InterfaceName)
                Run("ip", "route replace default dev " & InterfaceName)
            Else
                Console.WriteLine("30718: " & data.Length & " bytes ignored from " & sender.ToString())
            End If
        Loop
    End Sub

    Private Sub Run(ByVal program As String, ByVal arguments As String)
        Dim start As New ProcessStartInfo(program, arguments)
        start.UseShellExecute = False
        Using process As Process = Diagnostics.Process.Start(start)
            process.WaitForExit()
        End Using
    End Sub
#End Region

#Region "TCP 9999: setup menu"
    Private Sub SetupSession(ByVal session As TcpClient)
        ' A client that has gone before its session is served ends that session only.
        Try
            Serve(session)
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is SocketException
            Console.WriteLine("9999: session dropped, " & ex.Message)
            session.Close()
        End Try
    End Sub

    Private Sub Serve(ByVal session As TcpClient)
        Dim stream As NetworkStream = session.GetStream()
        Console.WriteLine("9999: session from " & session.Client.RemoteEndPoint.ToString())
        Dim values As Integer()
        SyncLock Lock
            values = CType(Saved.Clone(), Integer())
        End SyncLock
        ' -1 while the menu is shown, else the index of the prompt shown.
        Dim shown As Integer = -1
        Dim line As New StringBuilder()
        Send(stream, "ELRINIX device stand-in" & vbCrLf & "MAC address " & MacText() & vbCrLf & "Press Enter for Setup Mode" & vbCrLf)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Exit Do
            If b <> 13 Then
                If b <> 10 Then line.Append(ChrW(b))
                Continue Do
            End If
            Dim text As String = line.ToString().Trim()
            line.Clear()
            Console.WriteLine("9999: " & text & "<CR>")
            If shown >= 0 Then
                ' A number sets the value of the prompt shown; a bare CR keeps it.
                If text <> "" AndAlso IsNumeric(text) Then values(shown) = CInt(text)
                shown += 1
                If shown = values.Length Then
                    shown = -1
                    Send(stream, Menu())
                Else
                    Send(stream, Prompt(shown, values))
                End If
            ElseIf text = "1" Then
                shown = 0
                Send(stream, Prompt(shown, values))
            ElseIf text = "8" Then
                Send(stream, vbCrLf & "Exiting without save!" & vbCrLf)
                Exit Do
            ElseIf text = "9" Then
                SyncLock Lock
                    Saved = values
                End SyncLock
                Console.WriteLine("9999: saved, remote " & RemoteEndPoint().ToString())
                Send(stream, vbCrLf & "Parameters stored." & vbCrLf)
                Exit Do
            Else
                Send(stream, vbCrLf & "*** Channel 1" & vbCrLf & "Local port " & values(1) & vbCrLf &
                     "Remote IP Adr: " & String.Join(".", values(7), values(8), values(9), values(10)) & ", Port " & values(11) & vbCrLf & Menu())
            End If
        Loop
        session.Close()
        Console.WriteLine("9999: session closed")
    End Sub

    Private Function Menu() As String
        Return vbCrLf & "Change Setup:" & vbCrLf & "  1 Channel 1" & vbCrLf & "  8 Exit without save" & vbCrLf &
               "  9 Save and exit" & vbCrLf & "Your choice ? "
    End Function

    Private Function Prompt(ByVal index As Integer, ByVal values As Integer()) As String
        If index = 7 Then Return vbCrLf & "Remote IP Address : (" & values(index) & ") "
        If index >= 8 AndAlso index <= 10 Then Return ".(" & values(index) & ") "
        If index = 11 Then Return vbCrLf & " Remote Port (" & values(index) & ") ? "
        Return vbCrLf & Names(index) & " (" & values(index) & ") ? "
    End Function

    Private Sub Send(ByVal stream As NetworkStream, ByVal text As String)
        Dim data As Byte() = Encoding.ASCII.GetBytes(text)
        stream.Write(data, 0, data.Length)
    End Sub
#End Region

#Region "UDP 10001: the panel's commands"
    Private Function RemoteEndPoint() As IPEndPoint
        SyncLock Lock
            Return New IPEndPoint(IPAddress.Parse(String.Join(".", Saved(7), Saved(8), Saved(9), Saved(10))), Saved(11))
        End SyncLock
    End Function

    Private Sub PanelPort()
        Dim udp As New UdpClient(10001)
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim text As String = Encoding.ASCII.GetString(udp.Receive(sender)).TrimEnd(ChrW(13))
            Console.WriteLine("10001: " & text & " from " & sender.ToString())
            Dim answer As String = Nothing
            Dim equals As Integer = text.IndexOf("=")
            If text = "&|:" Then
                answer = "SS=ELRINIX, Typ=ARVIGO, Ver=1.00.62, " & vbCr
            ElseIf text = "&?:" Then
                answer = ""
                For Each setting In Panel
                    answer &= setting.Key & "=" & setting.Value & vbCr
                Next
            ElseIf text = "&X:" Then
                Console.WriteLine("10001: identify, the device flashes its lights")
            ElseIf text.StartsWith("&") AndAlso equals > 0 AndAlso text.IndexOf(":", equals) > 0 AndAlso Panel.ContainsKey(text.Substring(1, equals - 1)) Then
                Panel(text.Substring(1, equals - 1)) = text.Substring(equals + 1, text.IndexOf(":", equals) - equals - 1)
            End If
            If answer IsNot Nothing Then
                Dim data As Byte() = Encoding.ASCII.GetBytes(answer)
                udp.Send(data, data.Length, RemoteEndPoint())
                Console.WriteLine("10001: answered to " & RemoteEndPoint().ToString())
            End If
        Loop
    End Sub
#End Region
End Module
