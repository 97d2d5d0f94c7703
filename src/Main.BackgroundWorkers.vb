' Validates the ID and fader entries of a setup form, and runs background workers that connect to
' a device, rewrite its network settings over a text session on port 9999, and restore them on
' disconnect. The key handlers pass a flag index to valid or notValid: 0 and 1 for the two IDs,
' and 2 to 9 for faders 1 to 8. These are the same indexes that AllOK reads when it decides
' whether Send Settings is enabled. Connect, set-address and disconnect each compare the first
' three octets of the local and device addresses, then call setnewDSPIP on a worker thread. A
' timer advances the progress bar during the work, and each completion handler resets the
' controls. The handlers share form state: IP, IPArvigo, IPDSP, IPDSPSetold, tnSocket, success,
' WrongAdapter and time.
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Array
Partial Public Class Main
    Inherits System.Windows.Forms.Form
#Region "Enable"
    ''' <summary>
    ''' Send Settings is enabled only when flags 0 and 1 are set, every in-use fader flag is set,
    ''' and Connected is True. If any test fails, the button is disabled through the same
    ''' AppendButtons call.
    ''' </summary>
    Private Sub AllOK()

        Dim StringAllValid As String = ""
        Dim AllValidChecked As Short = 0

        ' n = SelectedIndex + 1 faders are in use. Flags AllValid(2) through AllValid(n + 1) are
        ' counted, and all n must be True. SelectedIndex 3 gives n = 4, checks indexes 2 to 5
        ' and needs four. AllValid must have at least SelectedIndex + 3 entries.
        AllValidChecked = cbChannel.SelectedIndex + 1
        For index As Integer = 2 To AllValidChecked + 1
            ' One "1" is appended per set flag, so only the string's length is used later, as a
            ' count of valid in-use faders.
            If AllValid(index) = True Then
                StringAllValid &= "1"
            End If
        Next

        ' The length can never exceed the number of checked indexes, so this test means every
        ' checked flag is set. For example, SelectedIndex 1 checks flags 2 and 3; if only flag 2
        ' is set, the length is 1, which is less than 2, so the button stays off.
        If StringAllValid.Length >= AllValidChecked Then
            If AllValid(0) = True Then
                If AllValid(1) = True Then
                    If Connected = True Then
                        AppendButtons(btnSendSettings, True)
                    Else
                        AppendButtons(btnSendSettings, False)
                    End If
                Else
                    AppendButtons(btnSendSettings, False)
                End If
            Else
                AppendButtons(btnSendSettings, False)
            End If
        Else
            AppendButtons(btnSendSettings, False)
        End If

    End Sub
#End Region
#Region "Volume ID"
    ''' <summary>
    ''' Validation runs again after every keystroke, so flag 0 always reflects the text currently in
    ''' the box.
    ''' </summary>
    Private Sub mtbVID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbVID.KeyUp
        Check_mtbVID()
    End Sub
    Private Sub Check_mtbVID()
        ' An incomplete entry clears the flag but leaves the typed text in place.
        If mtbVID.MaskCompleted Then        'check if Volume ID is filled till the end
            ' Only a complete entry is converted. A complete entry outside 0 to 65535 empties the
            ' box, so the user has to type it again.
            If Convert.ToInt32(mtbVID.Text) <= 65535 And Convert.ToInt32(mtbVID.Text) >= 0 Then        'check if Volume ID is in range (0 ... 65535)
                VolumeID = mtbVID.Text
                valid(0)        'enable Send-Button if all Values are ok
            Else
                mtbVID.Text = ""        'if Volume ID is out of range
                notValid(0)     'disable SendButton
            End If
        Else
            notValid(0)     'disable SendButton
        End If
    End Sub
#End Region
#Region "Source Selector ID"
    ''' <summary>
    ''' Same pattern as the volume ID, but it stores into SourceSelectorID and uses flag index 1.
    ''' </summary>
    Private Sub mtbSSID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbSSID.KeyUp
        Check_mtbSSID()
    End Sub
    Private Sub Check_mtbSSID()
        If mtbSSID.MaskCompleted Then       'check if Source Selector ID is filled till the end
            If Convert.ToInt32(mtbSSID.Text) <= 65535 And Convert.ToInt32(mtbSSID.Text) >= 0 Then        'check if Source Selector ID is in range (0 ... 65535)
                SourceSelectorID = mtbSSID.Text
                valid(1)        'enable Send-Button if all Values are ok
            Else
                mtbSSID.Text = ""       'if Source Selector ID is out of range
                notValid(1)     'disable SendButton
            End If
        Else
            notValid(1)     'disable SendButton
        End If
    End Sub
#End Region
#Region "Fader IDs"
    Private Sub mtbF1CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH1.KeyUp
        Check_mtbF1CID()
    End Sub
    ''' <summary>
    ''' The fader checks have no range test: any complete mask is accepted and stored. Fader n uses
    ''' flag index n + 1, so fader 1 uses index 2.
    ''' </summary>
    Private Sub Check_mtbF1CID()
        If mtbCH1.MaskCompleted = True Then
            Fader1 = mtbCH1.Text
            valid(2)                ' enable SendButton if all Values are ok
        Else
            notValid(2)             'disable SendButton
        End If
    End Sub

    ''' <summary>
    ''' Fader 2 uses flag index 3. Its text is stored only once the mask is complete.
    ''' </summary>
    Private Sub mtbF2CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH2.KeyUp
        Check_mtbF2CID()
    End Sub
    Private Sub Check_mtbF2CID()
        If mtbCH2.MaskCompleted = True Then
            Fader2 = mtbCH2.Text
            valid(3)                ' enable SendButton if all Values are ok
        Else
            notValid(3)         ' disable SendButton
        End If
    End Sub
    Private Sub mtbF3CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH3.KeyUp
        Check_mtbF3CID()
    End Sub
    Private Sub Check_mtbF3CID()
        If mtbCH3.MaskCompleted = True Then
            Fader3 = mtbCH3.Text
            valid(4)            ' enable SendButton if all Values are ok
        Else
            notValid(4)         ' diable SendButton
        End If
    End Sub
    ''' <summary>
    ''' Fader 4 uses flag index 5. Faders beyond the count chosen in cbChannel are not counted by
    ''' AllOK.
    ''' </summary>
    Private Sub mtbF4CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH4.KeyUp
        Check_mtbF4CID()
    End Sub
    Private Sub Check_mtbF4CID()
        If mtbCH4.MaskCompleted = True Then
            Fader4 = mtbCH4.Text
            valid(5)                ' enable SendButton if all Values are ok
        Else
            notValid(5)         ' diable SendButton
        End If
    End Sub

    Private Sub mtbF5CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH5.KeyUp
        Check_mtbF5CID()
    End Sub
    Private Sub Check_mtbF5CID()
        If mtbCH5.MaskCompleted = True Then
            Fader5 = mtbCH5.Text
            valid(6)                ' enable SendButton if all Values are ok
        Else
            notValid(6)             ' disable SendButton
        End If
    End Sub

    Private Sub mtbF6CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH6.KeyUp
        Check_mtbF6CID()
    End Sub
    Private Sub Check_mtbF6CID()
        If mtbCH6.MaskCompleted = True Then
            Fader6 = mtbCH6.Text
            valid(7)                ' enable SendButton if all Values are ok
        Else
            notValid(7)         ' diable SendButton
        End If
    End Sub

    Private Sub mtbF7CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH7.KeyUp
        Check_mtbF7CID()
    End Sub
    Private Sub Check_mtbF7CID()
        If mtbCH7.MaskCompleted = True Then
            Fader7 = mtbCH7.Text
            valid(8)                ' enable SendButton if all Values are ok
        Else
            notValid(8)         ' disable SendButton
        End If
    End Sub

    ''' <summary>
    ''' Fader 8 uses flag index 9, the highest index that AllOK can read, which it reaches when
    ''' SelectedIndex is 7.
    ''' </summary>
    Private Sub mtbF8CID_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbCH8.KeyUp
        Check_mtbF8CID()
    End Sub
    Private Sub Check_mtbF8CID()
        If mtbCH8.MaskCompleted = True Then
            Fader8 = mtbCH8.Text
            valid(9)                ' enable SendButton if all Values are ok
        Else
            notValid(9)         ' disable SendButton
        End If
    End Sub
#End Region
#Region "Network Adapter"
    ''' <summary>
    ''' The selected adapter's text becomes IP, which the multi-network range checks compare with
    ''' the device address. Connect is enabled only once a device address is already known.
    ''' </summary>
    Private Sub lbNetworkAdapter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbNetworkAdapter.SelectedIndexChanged

        IP = lbNetworkAdapter.SelectedItem

        ' With no usable selection, nothing changes; IPSelected and the Connect button keep their
        ' previous state.
        If IP = "" Then
            Exit Sub

        Else
            IPSelected = True

            ' No device has been chosen yet, so the Connect button is left as it is.
            If IPArvigo = "" Then

            Else
                IPSelected = True
                btnConnect.Enabled = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Draws each adapter row by hand. A selected row gets a solid fill in a fixed colour before
    ''' its text is drawn. An index of -1 draws only the background and the focus rectangle.
    ''' </summary>
    Private Sub lbNetworkAdapter_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbNetworkAdapter.DrawItem
        e.DrawBackground()
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            ' Each brush is created per draw and released by Using.
            Using brush As System.Drawing.Brush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, 97, 125))
                e.Graphics.FillRectangle(brush, e.Bounds)
            End Using
        End If
        Using brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(e.ForeColor)
            If e.Index <> -1 Then
                e.Graphics.DrawString(lbNetworkAdapter.GetItemText(lbNetworkAdapter.Items(e.Index)), e.Font, brush, e.Bounds)
            End If
        End Using
        e.DrawFocusRectangle()
    End Sub
#End Region
#Region "Background Worker"
#Region "Background Worker GetIPDSP"
    Private Sub BWGetIPDSP_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BWGetIPDSP.DoWork
        AppendTextBoxes(tbIPDSPSet, "")
        Application.DoEvents()

        ' In multi-network mode, IP comes from the adapter chosen in the list. Otherwise, the
        ' host's own addresses are used.
        If Multinetwork = True Then

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")

            ' The octets are compared as text, and the fourth octet is never compared.
            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then
                        WrongAdapter = False
                        getDSPIP()
                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        Else
            ' Each IPv4 address of the host overwrites IP in turn, so the last one in AddressList
            ' is used. If the host has no IPv4 address, IP keeps its earlier value.
            Dim AdapterArray() As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList
            For Each adapter In AdapterArray
                ' The enum names are compared as text. AddressFamily.InterNetwork and
                ' ProtocolFamily.InterNetwork share the name "InterNetwork", so this test is true
                ' for IPv4 addresses.
                If adapter.AddressFamily.ToString() = ProtocolFamily.InterNetwork.ToString() Then
                    IP = adapter.ToString()
                End If
            Next

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")

            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then          'Wenn IP-Adressen in selben Bereich liegen
                        WrongAdapter = False
                        getDSPIP()
                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        End If

        If WrongAdapter = True Then

            If Multinetwork = True Then
                MsgBox("The selected ARVIGO is either in the wrong IP-range or you've selected the wrong Network adapter.", MsgBoxStyle.Critical, "Wrong IP-range!")
            Else
                MsgBox("The selected ARVIGO is in the wrong IP-range! Please set the IP-address in the same IP-range as your computer.", MsgBoxStyle.Critical, "Wrong IP-range!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the work ends. It re-enables the buttons, stops the progress
    ''' timer, and zeroes both the bar and the shared time counter.
    ''' </summary>
    Private Sub BWGetIPDSP_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BWGetIPDSP.RunWorkerCompleted
        BWGetIPDSP.CancelAsync()        'Stop background worker
        ActivateButtons()
        Timer3.Enabled = False
        pbProgressBar.Value = 0
        time = 0
        MSARVIGOSetup.Enabled = True

    End Sub
#End Region
#Region "Timer 3"
    ''' <summary>
    ''' The time counter and the bar move together, one step per tick. When they reach 100, the
    ''' timer stops and both reset, so the bar stays at 0 even if the work is still running.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        time += 1
        pbProgressBar.Value = time
        If pbProgressBar.Value = 100 Then
            Timer3.Enabled = False
            pbProgressBar.Value = 0
            time = 0

        End If
    End Sub
#End Region

#Region "Background worker Connect"
    ''' <summary>
    ''' Locks out search, device choice, identify and navigation, then runs the same range check. On
    ''' a match it starts TimerConnect and BWConnect; on a mismatch it shows a message and
    ''' re-enables the controls.
    ''' </summary>
    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click

        ' Hiding the window buttons stops the form from being closed while the connect runs.
        ControlBox = False
        MSNetworkSetup.Enabled = False
        time = 0

        btnSearchArvigo.Enabled = False
        lbARVIGO.Enabled = False
        btnConnect.Enabled = False
        btnIdentify.Enabled = False


        If Multinetwork = True Then

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")

            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then
                        WrongAdapter = False
                        TimerConnect.Enabled = True
                        BWConnect.RunWorkerAsync()
                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        Else
            Dim AdapterArray() As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList
            For Each adapter In AdapterArray
                If adapter.AddressFamily.ToString() = ProtocolFamily.InterNetwork.ToString() Then
                    IP = adapter.ToString()
                End If
            Next

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")


            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then
                        WrongAdapter = False
                        TimerConnect.Enabled = True
                        BWConnect.RunWorkerAsync()
                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        End If

        If WrongAdapter = True Then

            If Multinetwork = True Then
                MsgBox("The selected ELRINIX is either in the wrong IP-range or you've selected the wrong Network adapter on the Network setup page.", MsgBoxStyle.Critical, "Wrong IP-range!")
            Else
                MsgBox("The selected ELRINIX is in the wrong IP-range! Please set the IP-address in the same IP-range as your computer.", MsgBoxStyle.Critical, "Wrong IP-range!")
            End If

            ControlBox = True
            MSNetworkSetup.Enabled = True
            ' Cleared so the next check starts from a known state.
            WrongAdapter = False

            btnSearchArvigo.Enabled = True
            lbARVIGO.Enabled = True
            btnConnect.Enabled = True
            lbARVIGO.Enabled = True


        End If
    End Sub

    ''' <summary>
    ''' Writes the computer's own address into the device through setnewDSPIP. It then opens UDP,
    ''' sends the start and open-setup commands, and checks the firmware. The results go into
    ''' success and WrongDevice, which the completion handler reads.
    ''' </summary>
    Private Sub BWConnect_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWConnect.DoWork
        IPDSP = IP
        success = setnewDSPIP()

        If success = True Then

            Dim connectedIP As String = ""

            connectedIP = tnSocket.RemoteEndPoint.ToString()
            Dim IPArrayCount As Integer = InStr(connectedIP, ":")

            connectedIP = connectedIP.Substring(0, IPArrayCount - 1)

            ' Confirms that the port-9999 session reached the device chosen in the list.
            If IPArvigo = connectedIP Then          'If the connected ELRINIX is the selected ELRINIX

                'Connect and send UDP-packet 
                If Connected = False Then        'If UDP is disconnected connect
                    ' The UDP endpoint and client are bound to local port 48630. They are built
                    ' only while disconnected, and BWDisconnect closes the client again.
                    receivePoint = New IPEndPoint(IPAddress.Any, 48630)
                    client = New UdpClient(48630)
                End If

                Connected = True
                ' The two commands are sent with 200 ms pauses between them, before GetFWVersion
                ' is asked.
                ConvertandSendUDP(StartCommunication)   'start communication
                Sleep(200)
                ConvertandSendUDP(OpenSetup)            'open setup
                Sleep(200)

                success = GetFWVersion()           'check if the right device is connected

                If success = False Then
                    WrongDevice = True
                Else
                    WrongDevice = False
                End If

            Else
                MsgBox("The wrong ELRINIX is connected! Please reconfigure the ARVIGO with the IP " & connectedIP & "! Always click on disconnect before removing the ELRINIX!", MsgBoxStyle.Critical, "Wrong ELRINIX connected!")
                success = False

            End If

            ' On failure the search, connect and identify buttons are enabled again from the
            ' worker thread through AppendButtons.
            If success = False Then
                BWClient.CancelAsync()
                TimerConnect.Enabled = False
                AppendButtons(btnSearchArvigo, True)
                AppendButtons(btnConnect, True)
                AppendButtons(btnIdentify, True)

            End If
        Else

            ' When the address write failed, success stays False, and the completion handler shows
            ' the error and restores the controls.
            Exit Sub

        End If


    End Sub

    ''' <summary>
    ''' Runs a text exchange with the device over port 9999. It connects and sends "1", reads the
    ''' reply, and finds the current address. It then sends the four octets of IPDSP, a port number
    ''' and a final "9", each followed by a carriage return, with pauses between them. The result is
    ''' boxed, because no return type is declared. True means the whole sequence ran without an
    ''' exception. False means an exception occurred, or the marker was still missing after Tries
    ''' attempts.
    ''' </summary>
    Public Function setnewDSPIP(Optional ByVal Tries As Integer = 3)

        Dim ipArray() As String
        Dim stringStart As Integer

        ' Each retry deactivates the buttons again, because the recursion re-enters here.
        DeactivateButtons()

        Try

            ' IPDSP must split into at least four parts. Otherwise ipArray(3) throws, and the
            ' Catch returns False.
            ipArray = Split(IPDSP, ".")

            Connect(IPArvigo, "9999")       'Connect to the DSP

            SendCr9999()

            Sleep(200)

            Command = "1" & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            ' Waits one second so the menu text has arrived, because the read loop stops as soon
            ' as nothing is queued.
            Sleep(1000)

            returndata = ""
            While (tnSocket.Available > 0)
                ' Receive asks for ReceiveBufferSize bytes into inStream, so the buffer must be at
                ' least that large.
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)

                ' Indexes 0 to 10000 are scrubbed on every read, so inStream must hold at least
                ' 10001 bytes. Each listed byte value becomes a space before the bytes are decoded
                ' as ASCII.
                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next

                ' Each chunk is added to returndata, so a marker in an earlier chunk is kept. Every
                ' chunk is decoded over the whole buffer, including bytes left from earlier reads.
                returndata &= System.Text.Encoding.ASCII.GetString(inStream)

            End While

            stringStart = InStr(returndata, "Remote IP Adr: ")
            ' Without the marker the menu is taken as not yet open: this session is closed and the
            ' whole exchange is repeated from the connect, Tries times at the most, and the
            ' repeat's result is this call's.
            If stringStart = 0 Then         'open work item is not open, open work item again
                If Tries = 1 Then Return False
                tnSocket.Close()
                Return setnewDSPIP(Tries - 1)
            Else                            'work item is already open
                If IPDSPchanged = False Then
                    ' InStr is 1-based, so the address starts at 0-based index stringStart + 14,
                    ' just past the 15-character marker. A marker found at position 5 gives a
                    ' start index of 19. The slice runs to the end of the text.
                    IPDSPSetold = returndata.Substring(stringStart + 14).Trim
                    ' Keeping only the text before the first comma cuts the slice back to the bare
                    ' address.
                    IPDSPSetold = IPDSPSetold.Split(",")(0)
                End If
            End If


            ' Seven SendCr9999 calls come before the first octet. The octets, the port and the
            ' final "9" follow in this fixed order, each with a 200 ms pause.
            For i As Integer = 1 To 7
                SendCr9999()
            Next

            ' Each octet is sent as decimal text plus a carriage return. After each send, only the
            ' last received chunk is kept, because returndata is overwritten, not appended.
            Command = ipArray(0) & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)

                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While


            Command = ipArray(1) & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)

                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While


            Command = ipArray(2) & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)


                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While


            Command = ipArray(3) & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)


                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While


            ' Index 0 sends 48630 and index 1 sends 48631. Any other index keeps the previous
            ' Command.
            If cbPortNew.SelectedIndex = 0 Then
                Command = "48630" & vbCr
            ElseIf cbPortNew.SelectedIndex = 1 Then
                Command = "48631" & vbCr
            End If

            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)


                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While

            ' Shows the device's reply to the port entry.
            AppendRichTextBoxes(RichTextBox1, returndata)

            For i As Integer = 1 To 4
                SendCr9999()
            Next

            ' After four more carriage returns, "9" is sent, and its reply is shown as well.
            Command = "9" & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)
            tnSocket.Send(SendBytes, SendBytes.Length, System.Net.Sockets.SocketFlags.None)

            Sleep(200)

            returndata = ""
            While (tnSocket.Available > 0)
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, System.Net.Sockets.SocketFlags.None)


                For i As Integer = 0 To 10000
                    If inStream(i) = 0 Or inStream(i) = 1 Or inStream(i) = 3 Or inStream(i) = 255 Or inStream(i) = 251 Then
                        inStream(i) = 32
                    End If
                Next
                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While
            AppendRichTextBoxes(RichTextBox1, returndata)


            ' True reports only that no step threw an exception; no reply text is checked after
            ' the marker test.
            Return True


        Catch ex As Exception

            ' A connect, send or receive failure, a short address, or a short buffer all end here.
            ' The socket is left as it was.
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Starts the address change. Timer3 drives the bar until BWSetDSPIP completes.
    ''' </summary>
    Private Sub btnSetIPDSPnew_Click(sender As Object, e As EventArgs) Handles btnSetIPDSPnew.Click
        MSARVIGOSetup.Enabled = False
        DeactivateButtons()
        ' The address that setnewDSPIP writes into the device.
        IPDSP = mtbIPDSPNew.Text
        Timer3.Enabled = True
        BWSetDSPIP.RunWorkerAsync()
    End Sub

    ' Set is enabled only when the new address is complete and a device has been found.
    Private Sub mtbIPDSPNew_KeyUp(sender As Object, e As KeyEventArgs) Handles mtbIPDSPNew.KeyUp
        btnSetIPDSPnew.Enabled = mtbIPDSPNew.MaskCompleted And ArvigoFound
    End Sub

    ''' <summary>
    ''' Runs the same range check as connect. On a match it marks IPDSPchanged, so setnewDSPIP does
    ''' not overwrite IPDSPSetold with the address it reads.
    ''' </summary>
    Private Sub BWSetDSPIP_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWSetDSPIP.DoWork

        If Multinetwork = True Then

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")


            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then
                        WrongAdapter = False
                        IPDSPchanged = True
                        ' After the change, the newly written address becomes the one a disconnect
                        ' restores; an address that was not written does not.
                        If setnewDSPIP() Then
                            IPDSPSetold = IPDSP
                        End If

                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        Else
            ' As in the other handlers, the last IPv4 address of the host becomes IP.
            Dim AdapterArray() As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList
            For Each adapter In AdapterArray
                If adapter.AddressFamily.ToString() = ProtocolFamily.InterNetwork.ToString() Then
                    IP = adapter.ToString()
                End If
            Next

            IPArvigoArray = IPArvigo.Split(".")
            IPArray = IP.Split(".")

            If IPArray(0) = IPArvigoArray(0) Then
                If IPArray(1) = IPArvigoArray(1) Then
                    If IPArray(2) = IPArvigoArray(2) Then
                        WrongAdapter = False
                        IPDSPchanged = True
                        If setnewDSPIP() Then
                            IPDSPSetold = IPDSP
                        End If

                    Else
                        WrongAdapter = True
                    End If
                Else
                    WrongAdapter = True
                End If
            Else
                WrongAdapter = True
            End If

        End If

        If WrongAdapter = True Then

            If Multinetwork = True Then
                MsgBox("The selected ELRINIX is either in the wrong IP-range or you've selected the wrong Network adapter on the Network setup page.", MsgBoxStyle.Critical, "Wrong IP-range!")
            Else
                MsgBox("The selected ELRINIX is in the wrong IP-range! Please set the IP-address in the same IP-range as your computer.", MsgBoxStyle.Critical, "Wrong IP-range!")
            End If

        End If

        ' Search and Get are re-enabled from the worker thread whatever the outcome.
        AppendButtons(btnSearchArvigo, True)
        AppendButtons(btnGetDSPIP, True)

    End Sub

    ''' <summary>
    ''' Clears both address boxes and resets the progress state on the UI thread.
    ''' </summary>
    Private Sub BWSetDSPIP_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BWSetDSPIP.RunWorkerCompleted
        BWSetDSPIP.CancelAsync()
        mtbIPDSPNew.Text = ""
        tbIPDSPSet.Text = ""
        Timer3.Enabled = False
        pbProgressBar.Value = 0
        time = 0
        ' The port-9999 session opened by setnewDSPIP is closed here once the address change is
        ' done. In the wrong range no session was opened.
        If WrongAdapter = False Then
            tnSocket.Shutdown(System.Net.Sockets.SocketShutdown.Both)
            tnSocket.Disconnect(True)
            tnSocket.Close()
        End If
        MSARVIGOSetup.Enabled = True

    End Sub

    ''' <summary>
    ''' Chooses between three outcomes. A success with the right device opens the setup page and
    ''' locks navigation. A failure returns to the network page with an error. A wrong device shows
    ''' a message and starts the normal disconnect, which runs setnewDSPIP again with IPDSPSetold.
    ''' </summary>
    Private Sub BWConnect_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BWConnect.RunWorkerCompleted

        TimerConnect.Enabled = False
        time = 0
        pbProgressBar.Value = 0
        BWConnect.CancelAsync()

        ' WrongDevice is tested first, because success is False in the wrong-device case as well.
        If WrongDevice = False Then
            If success = True Then
                btnConnect.Enabled = False
                btnDisconnect.Enabled = True
                btnIdentify.Enabled = True
                ControlBox = False
                MSNetworkSetup.Enabled = False
                gbARVIGOSetup.Visible = True
                gbNetworkSetup.Visible = False
                lbDisconnectInfo1.Visible = True
                lbDisconnectInfo2.Visible = True
                gbFWVersion.Visible = True
                ActivateButtons()
                btnSearchArvigo.Enabled = False
                lbARVIGO.Enabled = False
                gbNetworkAdapter.Visible = False
            Else
                ControlBox = True
                btnConnect.Enabled = True
                btnIdentify.Enabled = False
                btnDisconnect.Enabled = False
                MSNetworkSetup.Enabled = True
                gbFWVersion.Visible = False
                btnSearchArvigo.Enabled = True
                lbARVIGO.Enabled = True
                MsgBox("An Error occured, please try it again.", MsgBoxStyle.Critical, "Error")

            End If
        Else
            MsgBox("This software can't configure this device, please use the right software! Check FW-Version for more information.", MsgBoxStyle.Critical, "Wrong device connected!")
            ControlBox = True
            btnDisconnect.Enabled = False
            btnSendSettings.Enabled = False
            btnGetSettings.Enabled = False
            btnIdentify.Enabled = False
            btnConnect.Enabled = False
            ' The disconnect timer and worker are reused, so the wrong-device path closes the
            ' sockets the same way a user disconnect does.
            TimerDisconnect.Enabled = True
            Application.DoEvents()
            BWDisconnect.RunWorkerAsync()
        End If

    End Sub

#End Region
#Region "Connect/Disconnect"
    ''' <summary>
    ''' CloseSetup is sent over UDP first, while the client is still open. The worker then rewrites
    ''' the device address and closes both sockets.
    ''' </summary>
    Private Sub btnDisconnect_Click(sender As Object, e As EventArgs) Handles btnDisconnect.Click
        ConvertandSendUDP(CloseSetup)
        btnDisconnect.Enabled = False
        btnSendSettings.Enabled = False
        btnGetSettings.Enabled = False
        btnIdentify.Enabled = False
        TimerDisconnect.Enabled = True
        BWDisconnect.RunWorkerAsync()
    End Sub

    Private Sub BWDisconnect_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWDisconnect.DoWork


        ' IPDSPSetold is the target read on connect or the address set on the setup page.
        IPDSP = IPDSPSetold

        ' The rewrite result is stored, but the sockets are closed whatever it was. If setnewDSPIP
        ' failed before connecting, tnSocket may be a socket from an earlier session.
        success = setnewDSPIP()

        tnSocket.Shutdown(System.Net.Sockets.SocketShutdown.Both)
        tnSocket.Disconnect(True)
        tnSocket.Close()
        ' Closes the UDP client opened on connect; the next connect builds a new one because
        ' Connected is then False.
        client.Close()


    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It stops the timer, zeroes the bar and counter, and marks the link as
    ''' down.
    ''' </summary>
    Private Sub BWDisconnect_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BWDisconnect.RunWorkerCompleted
        TimerDisconnect.Enabled = False
        time = 0
        pbProgressBar.Value = 0
        BWDisconnect.CancelAsync()

        ' success is set to True just before the test, so the controls return to the disconnected
        ' layout.
        success = True
        Connected = False

        If success = True Then
            btnConnect.Enabled = True
            btnDisconnect.Enabled = False
            ControlBox = True
            MSNetworkSetup.Enabled = True
            lbDisconnectInfo1.Visible = False
            lbDisconnectInfo2.Visible = False
            btnGetDSPIP.Enabled = True
            gbFWVersion.Visible = False
            btnSearchArvigo.Enabled = True
            lbARVIGO.Enabled = True
            btnIdentify.Enabled = False
        Else
            btnConnect.Enabled = False
            btnDisconnect.Enabled = True
            MSNetworkSetup.Enabled = False
            gbFWVersion.Visible = False
            btnSearchArvigo.Enabled = False
            lbARVIGO.Enabled = False
        End If

        ' Cleared once the restore has run. setnewDSPIP fills it again only while IPDSPchanged is
        ' False.
        IPDSPSetold = ""
    End Sub
#End Region
#Region "TimerConnect"
    ''' <summary>
    ''' Works like Timer3 and shares the same time counter: one step per tick, then stop and reset
    ''' at 100.
    ''' </summary>
    Private Sub TimerConnect_Tick(sender As Object, e As EventArgs) Handles TimerConnect.Tick
        time += 1
        pbProgressBar.Value = time
        If pbProgressBar.Value = 100 Then
            TimerConnect.Enabled = False
            pbProgressBar.Value = 0
            time = 0

        End If
    End Sub
#End Region
#End Region
#Region "Arrays"
#End Region
End Class
