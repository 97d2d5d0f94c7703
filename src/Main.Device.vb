' Finds devices on the local network, gives a chosen device a new address, and reads and writes
' the settings held in the form's masked boxes. A UDP broadcast on port 30718 collects replies
' into a list of address and hardware address, and selecting a list entry sets IPArvigo. Settings
' travel as CR-terminated text datagrams to IPArvigo on port 10001, and a TCP session on port 9999
' reads the remote address and port from the device's text replies. Long operations run on
' background workers while timers step the progress bar, and worker code reaches controls through
' the Append helpers, which marshal onto the UI thread. Client, receivePoint, answer, tnSocket,
' inStream and returndata are shared form fields, so each operation binds its socket before the
' send and read helpers use it and closes it afterwards.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Timers
Imports Microsoft.VisualBasic.PowerPacks
Imports System.ComponentModel
Imports System.IO.Ports
Partial Public Class Main
    Inherits System.Windows.Forms.Form
#Region "Arvigo"

    ''' <summary>
    ''' Maps a level string from "-12" to "12" onto the local DSPAdd, counting downward from 24.
    ''' </summary>
    Private Sub FaderMax(ByVal Value As String, ByVal Fader As Integer)
        Dim DSPAdd As Integer
        ' Each match sets DSPAdd to 12 minus the number: "-12" gives 24, "0" gives 12 and "12"
        ' gives 0. Matching is on exact strings, so "+3" or "03" match nothing and DSPAdd keeps
        ' its default 0, the same as "12".
        If Value = "-12" Then DSPAdd = 24
        If Value = "-11" Then DSPAdd = 23
        If Value = "-10" Then DSPAdd = 22
        If Value = "-9" Then DSPAdd = 21
        If Value = "-8" Then DSPAdd = 20
        If Value = "-7" Then DSPAdd = 19
        If Value = "-6" Then DSPAdd = 18
        If Value = "-5" Then DSPAdd = 17
        If Value = "-4" Then DSPAdd = 16
        If Value = "-3" Then DSPAdd = 15
        If Value = "-2" Then DSPAdd = 14
        If Value = "-1" Then DSPAdd = 13
        If Value = "0" Then DSPAdd = 12
        If Value = "1" Then DSPAdd = 11
        If Value = "2" Then DSPAdd = 10
        If Value = "3" Then DSPAdd = 9
        If Value = "4" Then DSPAdd = 8
        If Value = "5" Then DSPAdd = 7
        If Value = "6" Then DSPAdd = 6
        If Value = "7" Then DSPAdd = 5
        If Value = "8" Then DSPAdd = 4
        If Value = "9" Then DSPAdd = 3
        If Value = "10" Then DSPAdd = 2
        If Value = "11" Then DSPAdd = 1
        If Value = "12" Then DSPAdd = 0
    End Sub


    'Threadworker to get the settings, as the send button has one to send them
    Private Sub btnGetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSettings.Click
        ' Buttons go off first so the worker cannot be started twice while busy, which
        ' RunWorkerAsync would reject with an InvalidOperationException; Timer2 only animates the
        ' bar and is stopped in RunWorkerCompleted.
        DeactivateButtons()
        Timer2.Enabled = True
        BWClient.RunWorkerAsync()
    End Sub

    Private Sub BWClient_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BWClient.DoWork
        ' Sends GetAll plus CR through the shared Client and waits 350 ms; GetAnswer then leaves
        ' the last queued datagram in answer. If nothing arrived, answer still holds the previous
        ' reply, and that older text is parsed below.
        ConvertandSendUDP(GetAll)
        ' The answer holds one KEY=value line for each setting, each ending with CR.
        Dim Lines() As String = Split(answer, vbCr)
        For Each Line As String In Lines
            ' The limit of 2 keeps any further "=" in the value, so "1CN=Mic=A" gives "1CN" and
            ' "Mic=A". Pieces without "=", such as the empty piece after the final CR, are
            ' skipped.
            Dim Parts() As String = Split(Line, "=", 2)
            If Parts.Length = 2 Then
                Select Case Parts(0)
                    ' DoWork runs on a pool thread, so each value goes through an Append helper
                    ' that sets the control on the UI thread.
                    Case "VID" : AppendMaskedTextBoxes(mtbVID, Parts(1))
                    Case "SID" : AppendMaskedTextBoxes(mtbSSID, Parts(1))
                    Case "1CN" : AppendMaskedTextBoxes(mtbCH1, Parts(1))
                    Case "2CN" : AppendMaskedTextBoxes(mtbCH2, Parts(1))
                    Case "3CN" : AppendMaskedTextBoxes(mtbCH3, Parts(1))
                    Case "4CN" : AppendMaskedTextBoxes(mtbCH4, Parts(1))
                    Case "5CN" : AppendMaskedTextBoxes(mtbCH5, Parts(1))
                    Case "6CN" : AppendMaskedTextBoxes(mtbCH6, Parts(1))
                    Case "7CN" : AppendMaskedTextBoxes(mtbCH7, Parts(1))
                    Case "8CN" : AppendMaskedTextBoxes(mtbCH8, Parts(1))
                    ' CC is a 1-based count and the combo index is 0-based, so "CC=4" selects
                    ' index 3. A value that is not a number throws a FormatException, which ends
                    ' the worker, so lines after it in the answer are not applied.
                    Case "CC" : AppendComboBoxes(cbChannel, Convert.ToInt32(Parts(1)) - 1)
                End Select
            End If
        Next
    End Sub

    Private Sub BWClient_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BWClient.RunWorkerCompleted
        ' Runs on the UI thread after DoWork returns or throws. Stopping Timer2 and clearing time
        ' and the bar means the next operation counts from 0 whatever the timer had reached.
        Timer2.Enabled = False
        time = 0
        pbProgressBar.Value = 0
        BWClient.CancelAsync()
        ActivateButtons()
        AllOK()
    End Sub


    'Search Arvigo
    Private Sub btnSearchArvigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchArvigo.Click
        SearchArvigo()
    End Sub
    ''' <summary>
    ''' Both branches bind port 30718, the port the query is sent to, so the socket also receives
    ''' its own broadcast, which WaitForPackets skips by its length.
    ''' </summary>
    Sub SearchArvigo()
        btnSearchArvigo.Enabled = False
        ' Binding to the adapter address IP makes the broadcast leave through that adapter. Parse
        ' throws a FormatException if IP is not a dotted address, and either constructor throws a
        ' SocketException while port 30718 is still bound.
        If Multinetwork Then ' Check the settings if Multinetwork is enabled
            receivePoint = New IPEndPoint(IPAddress.Parse(IP), 30718)
            Client = New UdpClient(receivePoint)
        Else
            receivePoint = New IPEndPoint(IPAddress.Any, 30718)
            Client = New UdpClient(30718)
        End If
        Dim sendBytes As [Byte]() = New Byte() {0, 0, 0, 246}
        Client.Send(sendBytes, sendBytes.Length, "255.255.255.255", 30718)
        ' This 250 ms is the only wait. WaitForPackets stops as soon as Available is 0, so replies
        ' arriving later are not listed.
        Thread.Sleep(250)
        WaitForPackets()
        btnSearchArvigo.Enabled = True
    End Sub

    ''' <summary>
    ''' Drains the replies to a search, builds the MAC_UDP and IP_UDP arrays from 1, fills the list,
    ''' sets ArvigoFound and chooses which connection buttons are enabled. It also closes Client.
    ''' </summary>
    Sub WaitForPackets()
        Dim receivedData As [Byte]()
        Dim DataBlock As String() = New String(5) {}
        Dim NumberOfPackets As Int32
        Dim EndpointParts() As String
        ' Clearing index 1 makes the found check below reflect this search only. Entries above
        ' TotalPackets may still hold older results, but only 1 to TotalPackets are read.
        IP_UDP(1) = ""
        lbARVIGO.Items.Clear()
        NumberOfPackets = Client.Available
        ' Counts the replies read; the device list runs over indexes 1 to TotalPackets.
        Dim TotalPackets As Integer = 0

        Dim i As Integer
        Dim DeviceList As String
        ' Reads until nothing is queued. The query's own 4-byte echo is passed over wherever it
        ' comes, and each 30-byte reply is stored at the next index, so the list starts at 1.
        While NumberOfPackets > 0
            receivedData = Client.Receive(receivePoint)
            ' Datagrams of any other length are read and discarded. Bytes 24 to 29 of a reply form
            ' the six-part hardware address.
            If receivedData.Length = 30 Then
                TotalPackets = TotalPackets + 1
                Dim x As Integer = TotalPackets
                DataBlock(0) = Hex(receivedData(24))
                DataBlock(1) = Hex(receivedData(25))
                DataBlock(2) = Hex(receivedData(26))
                DataBlock(3) = Hex(receivedData(27))
                DataBlock(4) = Hex(receivedData(28))
                DataBlock(5) = Hex(receivedData(29))
                ' Hex writes no leading zero, so parts 1 to 5 are padded to two digits; part 0 is
                ' not, and the list line adds "MAC: 0" in front. Bytes 00 20 4A 12 34 56 give
                ' "0:20:4A:12:34:56", listed as "MAC: 00:20:4A:12:34:56".
                If DataBlock(1).Length < 2 Then DataBlock(1) = "0" & DataBlock(1)
                If DataBlock(2).Length < 2 Then DataBlock(2) = "0" & DataBlock(2)
                If DataBlock(3).Length < 2 Then DataBlock(3) = "0" & DataBlock(3)
                If DataBlock(4).Length < 2 Then DataBlock(4) = "0" & DataBlock(4)
                If DataBlock(5).Length < 2 Then DataBlock(5) = "0" & DataBlock(5)
                MAC_UDP(x) = DataBlock(0) & ":" & DataBlock(1) & ":" & DataBlock(2) & ":" & DataBlock(3) & ":" & DataBlock(4) & ":" & DataBlock(5)

                ' Receive fills receivePoint with the sender as "a.b.c.d:port", and the split
                ' keeps the address.
                IP_UDP(x) = receivePoint.ToString
                EndpointParts = Split(IP_UDP(x), ":")
                IP_UDP(x) = EndpointParts(0)
                While IP_UDP(x).Length < 17
                    IP_UDP(x) = IP_UDP(x) & " "
                End While
            End If
            NumberOfPackets = Client.Available
        End While
        For i = 1 To TotalPackets
            ' DeviceList starts as Nothing, which & treats as an empty string; every line ends
            ' with CR.
            DeviceList = DeviceList & IP_UDP(i) & "MAC: 0" & MAC_UDP(i) & vbCr
        Next
        ' A device counts as found only when a reply filled index 1.
        If IP_UDP(1) = Nothing Then
            ArvigoFound = False
            NoArvigo()
            MsgBox("No ARVIGO has been found in your Network!", MsgBoxStyle.Critical, "No ARVIGO found")

        Else
            ArvigoFound = True
            ArvigoAvailable()
        End If
        ' Because each line ends with CR, Split leaves an empty last element, and selecting then
        ' removing the last list item drops it. With no replies the list holds only that empty
        ' element, and it is removed the same way.
        XpicoDevices = Split(DeviceList, vbCr) 'Array die die Geräte pro Zeile enthält
        lbARVIGO.Items.AddRange(XpicoDevices)
        lbARVIGO.SelectedIndex = lbARVIGO.Items.Count - 1
        lbARVIGO.Items.Remove(lbARVIGO.SelectedItem)
        ' Closing frees port 30718 so the next search or the address broadcast can bind it again;
        ' otherwise the next UdpClient(30718) would fail.
        Client.Close()

        If ArvigoFound Then
            ' Selecting index 0 fires lbArvigo_SelectedIndexChanged, so IPArvigo becomes the first
            ' device's address.
            lbARVIGO.SelectedIndex = 0
            btnDisconnect.Enabled = False
            btnGetDSPIP.Enabled = True
            ' In Multinetwork mode Connect stays off until an adapter has been chosen
            ' (IPSelected).
            If Multinetwork Then
                If IPSelected = False Then
                    btnConnect.Enabled = False
                Else
                    btnConnect.Enabled = True
                End If
            Else
                btnConnect.Enabled = True
            End If
        Else
            btnConnect.Enabled = False
            btnDisconnect.Enabled = False
            btnGetDSPIP.Enabled = False
        End If
        btnSearchArvigo.Enabled = True
    End Sub

    ' Without a device the two Set buttons of the Network setup page have nothing to act on.
    Sub NoArvigo()
        AppendButtons(btnSetxPicoIP, False)
        AppendButtons(btnSetIPDSPnew, False)
    End Sub

    ' With a device found, each Set button comes back when its address mask is complete.
    Sub ArvigoAvailable()
        If mtbIPxPicoNew.MaskCompleted Then AppendButtons(btnSetxPicoIP, True)
        If mtbIPDSPNew.MaskCompleted Then AppendButtons(btnSetIPDSPnew, True)
    End Sub

    'Set IP of xPico
    Private Sub btnSetxPicoIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetxPicoIP.Click
        ' The fixed 20-byte packet carries the selected device's last two hardware address bytes
        ' at 14 and 15 and the new address at 16 to 19, and it is broadcast, so the device's
        ' current address is not used to reach it.
        Dim sendBytes As [Byte]() = New Byte(19) {0, 0, 0, 252, 73, 80, 45, 83, 69, 84, 85, 80, 0, 0, 0, 0, 0, 0, 0, 0}
        Dim SelectedDevice As String
        Dim xPicoIPBytes() As String = Split(mtbIPxPicoNew.Text, ".")
        Dim Parts As String()
        Dim A As Byte
        Dim B As Byte
        Dim C As Byte
        Dim D As Byte
        Dim IA As Byte
        Dim IB As Byte
        SelectedDevice = lbARVIGO.SelectedItem
        ' The last five characters of a list line are the last two hardware address parts, e.g.
        ' "34:56", parsed as hex into 0x34 and 0x56.
        SelectedDevice = Microsoft.VisualBasic.Right$(SelectedDevice, 5)
        Parts = Split(SelectedDevice, ":")
        ' Convert.ToByte throws an OverflowException for any octet above 255, and a
        ' FormatException on an empty mask part. Both happen before the port is bound and the
        ' buttons are disabled, so a wrong address leaves both as they were.
        A = Convert.ToByte(xPicoIPBytes(0))
        B = Convert.ToByte(xPicoIPBytes(1))
        C = Convert.ToByte(xPicoIPBytes(2))
        D = Convert.ToByte(xPicoIPBytes(3))
        IA = Convert.ToByte(Parts(0), 16)
        IB = Convert.ToByte(Parts(1), 16)
        ' The menu and buttons stay off for the whole wait of about 7 seconds below, which runs on
        ' the UI thread.
        MSARVIGOSetup.Enabled = False
        pbProgressBar.Value = 0
        DeactivateButtons()
        receivePoint = New IPEndPoint(IPAddress.Any, 30718)
        Client = New UdpClient(30718)
        sendBytes(14) = IA
        sendBytes(15) = IB
        sendBytes(16) = A
        sendBytes(17) = B
        sendBytes(18) = C
        sendBytes(19) = D
        Client.Send(sendBytes, sendBytes.Length, "255.255.255.255", 30718)
        Thread.Sleep(300)
        pbProgressBar.Value = 5
        Client.Close()
        ' Nineteen steps of 300 ms add 95 to the 5 already set, so the bar ends exactly at 100.
        For i As Integer = 0 To 18
            Threading.Thread.Sleep(300)
            pbProgressBar.Value = pbProgressBar.Value + 5
        Next

        ' Clearing the box makes MaskCompleted false, so ArvigoAvailable in the search below
        ' leaves this Set button off until a new address is typed.
        mtbIPxPicoNew.Text = ""
        Application.DoEvents()
        Thread.Sleep(1000)

        ' The repeated search rebuilds the list after the wait.
        SearchArvigo()

        pbProgressBar.Value = 0
        MSARVIGOSetup.Enabled = True
    End Sub

    ' Set is enabled only when the new address is complete and a device has been found.
    Private Sub mtbIPxPicoNew_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mtbIPxPicoNew.KeyUp
        btnSetxPicoIP.Enabled = mtbIPxPicoNew.MaskCompleted And ArvigoFound
    End Sub

    Private Sub mtbIPArvigoNew_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mtbIPArvigoNew.KeyUp
        btnSetIPArvigo.Enabled = mtbIPArvigoNew.MaskCompleted And ArvigoFound
    End Sub

    Private Sub btnSetIPArvigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetIPArvigo.Click
        ' Both Set buttons send the same packet; the shared handler clears mtbIPxPicoNew
        ' afterwards, but mtbIPArvigoNew keeps its text.
        mtbIPxPicoNew.Text = mtbIPArvigoNew.Text
        btnSetxPicoIP_Click(sender, e)
    End Sub

    'Open Menus
    Private Sub MSARVIGOSetup_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSARVIGOSetup.MouseEnter
        ' The menu items turn white on hover and back to Gainsboro on leave.
        MSARVIGOSetup.ForeColor = System.Drawing.Color.White
    End Sub
    Private Sub MSARVIGOSetup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSARVIGOSetup.MouseLeave
        MSARVIGOSetup.ForeColor = System.Drawing.Color.Gainsboro
    End Sub

    Private Sub MSARVIGOSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSARVIGOSetup.Click
        ' Only one settings group is visible at a time; the network page hides the device page.
        gbARVIGOSetup.Visible = True
        gbNetworkSetup.Visible = False
        gbNetworkAdapter.Visible = False
        ' Main_Load hides these when there are several adapters.
        btnConnect.Visible = True
        btnDisconnect.Visible = True
        btnIdentify.Visible = True
    End Sub

    Private Sub MSNetworkSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSNetworkSetup.Click
        gbNetworkSetup.Visible = True
        ' The adapter group is shown only in Multinetwork mode.
        If Multinetwork Then gbNetworkAdapter.Visible = True
        gbARVIGOSetup.Visible = False
    End Sub

    Private Sub MSNetworkSetup_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSNetworkSetup.MouseEnter
        MSNetworkSetup.ForeColor = Color.White
    End Sub

    Private Sub MSNetworkSetup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSNetworkSetup.MouseLeave
        MSNetworkSetup.ForeColor = Color.Gainsboro
    End Sub

    Private Sub MSAbout_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSAbout.MouseEnter
        MSAbout.ForeColor = Color.White
    End Sub

    Private Sub MSAbout_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSAbout.MouseLeave
        MSAbout.ForeColor = Color.Gainsboro
    End Sub


    Private Sub lbArvigo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbARVIGO.SelectedIndexChanged
        Dim a As String
        ' SelectedItem is Nothing when the selection is cleared, e.g. by Items.Clear in
        ' WaitForPackets, and the handler then leaves IPArvigo as it was.
        a = lbARVIGO.SelectedItem
        If a Is Nothing Then Exit Sub

        IPArvigo = Microsoft.VisualBasic.Left$(a, 15)

        IPArvigo = Replace(IPArvigo, " ", "")
    End Sub

    ' The hidden address box: a complete address becomes IPArvigo, each part as the number it is,
    ' since the mask keeps leading zeros that an address must not carry.
    Private Sub mtbIPArvigo_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mtbIPArvigo.KeyUp
        If mtbIPArvigo.MaskCompleted Then
            IPArvigo = String.Join(".", Array.ConvertAll(Split(mtbIPArvigo.Text, "."), Function(Part) Convert.ToInt32(Part).ToString()))
        End If
    End Sub

#End Region
#Region "Send button"

    'Theardworker to send settings so there is a reaction to the user (progressbar) when it takes longer to send config
    Private Sub btnSendSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSettings.Click
        ' Timer1 steps the bar independently of the worker and stops itself at 100.
        DeactivateButtons()
        Timer1.Enabled = True
        BWClientSend.RunWorkerAsync()
    End Sub

    Private Sub BWClientSend_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BWClientSend.DoWork
        'Send all DSP Commands
        ConvertandSendUDP(SetVolumeID & VolumeID & ":")
        ConvertandSendUDP(SetSourceSelectorID & SourceSelectorID & ":")
        ConvertandSendUDP(SetCHname & "1CN=" & Fader1 & ":")
        ConvertandSendUDP(SetCHname & "2CN=" & Fader2 & ":")
        ConvertandSendUDP(SetCHname & "3CN=" & Fader3 & ":")
        ConvertandSendUDP(SetCHname & "4CN=" & Fader4 & ":")
        ConvertandSendUDP(SetCHname & "5CN=" & Fader5 & ":")
        ConvertandSendUDP(SetCHname & "6CN=" & Fader6 & ":")
        ConvertandSendUDP(SetCHname & "7CN=" & Fader7 & ":")
        ConvertandSendUDP(SetCHname & "8CN=" & Fader8 & ":")
        ' An exception from any send ends DoWork here, and the remaining commands are not sent; it
        ' reaches RunWorkerCompleted as e.Error.
        ConvertandSendUDP(SetAmountCH & Channel & ":")
        Try
            BWClient.CancelAsync()
        Catch ex As SocketException
            Client.Close()
            BWClient.CancelAsync()
            ActivateButtons()
        Finally
            BWClient.CancelAsync()
        End Try
    End Sub
    Private Sub BWClientSend_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BWClientSend.RunWorkerCompleted
        ' The buttons come back after success and after an error alike.
        If e.Error IsNot Nothing Then MsgBox("An Error occured, please try it again.", MsgBoxStyle.Critical, "Error")
        ActivateButtons()
        BWClientSend.CancelAsync()
    End Sub

#End Region

#Region "Timers"

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Timer1 and Timer2 share the time counter. The bar stops at 100 ticks whether or not the
        ' work has finished, and the count is reset there so the next start begins at 0.
        time = time + 1
        pbProgressBar.Value = time
        If pbProgressBar.Value = 100 Then
            Timer1.Enabled = False
            pbProgressBar.Value = 0
            time = 0
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' BWClient_RunWorkerCompleted also stops this timer early and resets the bar when the
        ' settings read finishes first.
        time = time + 1
        pbProgressBar.Value = time
        If pbProgressBar.Value = 100 Then
            Timer2.Enabled = False
            pbProgressBar.Value = 0
            time = 0
        End If
    End Sub

#End Region


    Private Sub lbARVIGO_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbARVIGO.DrawItem
        ' The list is owner-drawn and its items are painted only while ArvigoFound is True. The
        ' selected row is filled with the colour (0, 97, 125), and e.Index is -1 when there is no
        ' item to draw.
        If ArvigoFound = True Then
            e.DrawBackground()
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then

                Using foreBrush As New SolidBrush(Color.FromArgb(0, 97, 125)) ' FF00617D
                    e.Graphics.FillRectangle(foreBrush, e.Bounds)
                End Using
            End If
            Using brush As New SolidBrush(e.ForeColor)
                If e.Index <> -1 Then
                    e.Graphics.DrawString(Me.lbARVIGO.GetItemText(Me.lbARVIGO.Items(e.Index)), e.Font, brush, e.Bounds)
                End If
            End Using
            e.DrawFocusRectangle()
        End If
    End Sub


    Private Sub MSAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSAbout.Click
        About.Show()
    End Sub


    Private Sub btnGetDSPIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetDSPIP.Click

        ' The menu and buttons go off while the worker runs; Timer3 drives the bar.
        MSARVIGOSetup.Enabled = False
        DeactivateButtons()
        Timer3.Enabled = True
        BWGetIPDSP.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Opens a TCP session to IPArvigo on port 9999, sends "1", CRs and "8" in a fixed order, takes
    ''' the four address octets and the remote port from the texts that come back, and writes the
    ''' joined address to tbIPDSPSet.
    ''' </summary>
    Sub getDSPIP()
        DeactivateButtons()
        Dim DSPIP(3) As String
        Try
            Dim i As Integer
            Dim pos As Integer
            Dim y As Integer

            Connect(IPArvigo, "9999")
            ' The first CR's reply is read and replaced before anything is parsed.
            SendCr9999()

            Command = "1" & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                ' Each read fills inStream, and the listed control byte values are turned into
                ' spaces before decoding; returndata holds the whole buffer as decoded after the
                ' last read.
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While


            ' Each CR overwrites returndata, so the text searched next is the reply to the
            ' seventh.
            For i = 1 To 7
                Call SendCr9999()
            Next


            ' InStr is 1-based and the prefix is 21 characters, so the 0-based index pos + 20 is
            ' the character after "(". If the text is missing, pos is 0 and the three characters
            ' at index 20 are taken instead.
            pos = InStr(returndata, "Remote IP Address : (", vbBinaryCompare)
            DSPIP(0) = returndata.Substring((pos + 20), 3)
            'Send next command
            Command = vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While

            ' Each of the next three replies gives one octet as the three characters at index 2;
            ' parentheses and spaces are removed later, so "10)" ends as "10".
            DSPIP(1) = returndata.Substring(2, 3)
            'Send next command
            Command = vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While

            DSPIP(2) = returndata.Substring(2, 3)

            'Send next command
            Command = vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While
            DSPIP(3) = returndata.Substring(2, 3)

            'Send next command
            Command = vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While

            ' " Remote Port (" is 14 characters, so index pos + 13 is just after "(" and the five
            ' characters taken start four past it.
            pos = InStr(returndata, " Remote Port (", vbBinaryCompare)
            RemotePort = returndata.Substring((pos + 17), 5)
            tbPortDSPSet.Text = RemotePort

            For i = 1 To 5
                Call SendCr9999()
            Next

            ' "8" and CR are sent last, after five more CRs, and the reply is read before the
            ' socket closes.
            Command = "8" & vbCr
            SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

            tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
            Thread.Sleep(200)
            returndata = ""
            While tnSocket.Available > 0
                tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
                For y = 0 To 10000
                    If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                        inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
                Next

                returndata = System.Text.Encoding.ASCII.GetString(inStream)
            End While
            ' The socket is closed before the octets are joined. An exception anywhere above skips
            ' the address update; the catch closes the socket, tells the user and re-enables the
            ' buttons.
            tnSocket.Close()

            For x As Integer = 0 To 3
                DSPIP(x) = DSPIP(x).Replace("(", "")
                DSPIP(x) = DSPIP(x).Replace(")", "")
                DSPIP(x) = DSPIP(x).Replace(" ", "")
            Next

            IPDSPSet = DSPIP(0) & "." & DSPIP(1) & "." & DSPIP(2) & "." & DSPIP(3)
            ' AppendTextBoxes sets the box on the UI thread when called from another one.
            AppendTextBoxes(tbIPDSPSet, IPDSPSet)
            ' Eleven sleeps of 100 ms pause about 1.1 seconds after the update.
            For x As Integer = 0 To 10
                System.Threading.Thread.Sleep(100)
            Next
        Catch ex As Exception
            tnSocket.Close()
            MsgBox("An Error occured, please try it again.", MsgBoxStyle.Critical, "Error")
            ActivateButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the TCP session to the device's setup port in tnSocket. Every read passes
    ''' tnSocket.ReceiveBufferSize as its count into inStream, so the receive buffer is kept within
    ''' inStream's 10001 bytes (Linux may report twice the size that is set).
    ''' </summary>
    Sub Connect(ByVal IP As String, ByVal Port As String)
        ' Parse throws a FormatException for an address that is not dotted, and Connect blocks
        ' until the session opens or throws a SocketException.
        remoteIPAddress = IPAddress.Parse(IP)
        ep = New IPEndPoint(remoteIPAddress, Convert.ToInt32(Port))
        tnSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        tnSocket.ReceiveBufferSize = 4096
        tnSocket.Connect(ep)
    End Sub

    ' Sends a CR on the setup session and reads the answer into returndata.
    Sub SendCr9999()
        Command = vbCr
        SendBytes = System.Text.Encoding.ASCII.GetBytes(Command)

        tnSocket.Send(SendBytes, SendBytes.Length, SocketFlags.None)
        ' After 200 ms whatever has arrived is drained; data arriving later is read by the next
        ' exchange's loop.
        Thread.Sleep(200)
        returndata = ""
        While tnSocket.Available > 0
            tnSocket.Receive(inStream, tnSocket.ReceiveBufferSize, SocketFlags.None)
            ' The listed byte values anywhere in the buffer become spaces (32), so the ASCII text
            ' can be searched with InStr and Substring.
            For y As Integer = 0 To 10000
                If inStream(y) = 0 Or inStream(y) = 1 Or inStream(y) = 3 Or
                    inStream(y) = 255 Or inStream(y) = 251 Then inStream(y) = 32
            Next

            returndata = System.Text.Encoding.ASCII.GetString(inStream)
        End While
    End Sub


    ''' <summary>
    ''' Every change goes through AppendButtons, so this can be called from any thread.
    ''' </summary>
    Public Sub DeactivateButtons()
        AppendButtons(btnSetxPicoIP, False)
        AppendButtons(btnSetIPDSPnew, False)
        AppendButtons(btnGetDSPIP, False)
        AppendButtons(btnGetSettings, False)
        AppendButtons(btnSendSettings, False)
        AppendButtons(btnGetFWVersion, False)
        AppendButtons(btnSearchArvigo, False)
        AppendButtons(btnIdentify, False)
        AppendButtons(btnDisconnect, False)
    End Sub

    ''' <summary>
    ''' Connected decides whether Search or Disconnect is offered, and each Set button returns only
    ''' with a complete address mask. btnSendSettings is not set here; AllOK is called last.
    ''' </summary>
    Public Sub ActivateButtons()
        If Connected Then
            AppendButtons(btnSearchArvigo, False)
            AppendButtons(btnDisconnect, True)
        Else
            AppendButtons(btnSearchArvigo, True)
            AppendButtons(btnDisconnect, False)
        End If
        AppendButtons(btnIdentify, True)
        AppendButtons(btnGetDSPIP, True)
        AppendButtons(btnGetSettings, True)
        AppendButtons(btnGetFWVersion, True)
        If mtbIPxPicoNew.MaskCompleted Then AppendButtons(btnSetxPicoIP, True)
        If mtbIPDSPNew.MaskCompleted Then AppendButtons(btnSetIPDSPnew, True)
        AllOK()

    End Sub
    Private Sub AppendButtons(BTN As Button, Value As Boolean)
        ' Off the UI thread, Invoke runs this same method on the control's thread and blocks the
        ' caller until it returns; there InvokeRequired is false and the Else branch sets the
        ' value. The other Append helpers follow the same pattern.
        If BTN.InvokeRequired Then
            BTN.Invoke(New AppendButtonDelegate(AddressOf AppendButtons), BTN, Value)
        Else
            BTN.Enabled = Value
        End If
    End Sub

    Private Sub AppendTextBoxes(TB As TextBox, txt As String)
        If TB.InvokeRequired Then
            TB.Invoke(New AppendTextBoxDelegate(AddressOf AppendTextBoxes), TB, txt)
        Else
            TB.Text = txt
        End If
    End Sub

    Private Sub AppendMaskedTextBoxes(MTB As MaskedTextBox, txt As String)
        If MTB.InvokeRequired Then
            MTB.Invoke(New AppendMaskedTextBoxDelegate(AddressOf AppendMaskedTextBoxes), MTB, txt)
        Else
            MTB.Text = txt
        End If
    End Sub

    Private Sub AppendComboBoxes(CB As ComboBox, Nr As Integer)
        If CB.InvokeRequired Then
            CB.Invoke(New AppendComboBoxDelegate(AddressOf AppendComboBoxes), CB, Nr)
        Else
            ' A value of -1, as "CC=0" gives, clears the selection; an index past the last item
            ' throws an ArgumentOutOfRangeException, which Invoke passes back to the calling
            ' thread.
            CB.SelectedIndex = Nr
        End If
    End Sub

    Private Sub AppendRichTextBoxes(RTB As RichTextBox, txt As String)
        If RTB.InvokeRequired Then
            RTB.Invoke(New AppendRichTextBoxDelegate(AddressOf AppendRichTextBoxes), RTB, txt)
        Else
            RTB.Text = RichTextBox1.Text & txt
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Binds port 30718 as the search does, sends four fixed bytes to port 10001, then lists
        ' replies; WaitForPackets keeps only 30-byte replies and closes Client.
        receivePoint = New IPEndPoint(IPAddress.Any, 30718)
        Client = New UdpClient(30718)


        Dim sendBytes As Byte() = {&H4E, &H41, &H4B, &HD}
        Client.Send(sendBytes, sendBytes.Length, "192.168.135.222", 10001)
        Thread.Sleep(250)
        WaitForPackets()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        SetupSettings()
    End Sub
    Private Sub SetupSettings()
        ' Port 48630 is bound for this exchange and freed by the Close below. IPArvigo must
        ' already hold the device address, since each command is sent there.
        receivePoint = New IPEndPoint(IPAddress.Any, 48630)
        Client = New UdpClient(48630)
        ' The three commands are sent in this order, each one waiting for its reply.
        ConvertandSendUDP(StartCommunication)
        ConvertandSendUDP(OpenSetup)
        ConvertandSendUDP(GetAll)

        Client.Close()

    End Sub

    ''' <summary>
    ''' Turns each character into one byte, appends CR, sends to IPArvigo on port 10001, waits 350
    ''' ms and reads the reply into answer. "AB" becomes {65, 66, 13}. A character above 255 throws
    ''' an OverflowException, and more than 100 characters overrun the 101-byte buffer with an
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function ConvertandSendUDP(ByRef Data As String) As [Byte]()
        Dim SendArvigo As [Byte]()
        Dim ASCIIint(100) As Integer
        Dim SendArvigoInt(100) As Byte

        Dim strLength As Integer, strCounter, i As Integer

        strLength = Data.Length
        strCounter = strLength - 1

        Dim ChartoSend As Char() = Data.ToCharArray()
        For i = 0 To strCounter
            ASCIIint(i) = Convert.ToInt32(ChartoSend(i))
            SendArvigoInt(i) = Convert.ToByte(ASCIIint(i))
        Next

        SendArvigoInt(strLength) = 13

        ' New Byte(strLength) has strLength + 1 elements, exactly the characters plus the CR.
        SendArvigo = New [Byte](strLength) {}
        Array.Copy(SendArvigoInt, SendArvigo, strLength + 1)

        Client.Send(SendArvigo, SendArvigo.Length, IPArvigo, 10001)
        Thread.Sleep(350)
        GetAnswer()

        ' The bytes sent are returned; callers here ignore them.
        Return SendArvigo
    End Function

    ''' <summary>
    ''' Reads every queued datagram from the shared Client and keeps only the last one as answer,
    ''' whoever sent it. When none is queued, answer is left unchanged.
    ''' </summary>
    Public Sub GetAnswer()
        Dim receivedData As [Byte]()
        Dim NumberOfPackets As Int32
        Dim check As Integer
        NumberOfPackets = Client.Available

        While NumberOfPackets > 0
            receivedData = Client.Receive(receivePoint)

            check = 1
            NumberOfPackets = Client.Available 'Check if there are more Packets
        End While
        ' check is set only when a datagram was read, so nothing is decoded when none arrived.
        If check = 1 Then
            answer = Me.ASCIIBytesToString(receivedData)
            check = 0
        End If
    End Sub
    Private Function ASCIIBytesToString(ByVal bytes() As Byte) As String
        ' ASCII decoding turns any byte above 127 into "?".
        Return System.Text.ASCIIEncoding.ASCII.GetString(bytes)
    End Function

    ''' <summary>
    ''' AllValid index 0 is VID, 1 is SSID and 2 to 9 are channel names 1 to 8. Entry Nr is lowered,
    ''' and so is every entry whose box is incomplete; flags of complete boxes are not raised here.
    ''' </summary>
    Private Sub notValid(ByVal Nr As Integer)
        AllValid(Nr) = False

        If mtbVID.MaskCompleted = False Then
            AllValid(0) = False
        End If
        If mtbSSID.MaskCompleted = False Then
            AllValid(1) = False
        End If
        If mtbCH1.MaskCompleted = False Then
            AllValid(2) = False
        End If
        If mtbCH2.MaskCompleted = False Then
            AllValid(3) = False
        End If
        If mtbCH3.MaskCompleted = False Then
            AllValid(4) = False
        End If
        If mtbCH4.MaskCompleted = False Then
            AllValid(5) = False
        End If
        If mtbCH5.MaskCompleted = False Then
            AllValid(6) = False
        End If
        If mtbCH6.MaskCompleted = False Then
            AllValid(7) = False
        End If
        If mtbCH7.MaskCompleted = False Then
            AllValid(8) = False
        End If
        If mtbCH8.MaskCompleted = False Then
            AllValid(9) = False
        End If
        AllOK()

    End Sub

    ''' <summary>
    ''' This only raises flags: Nr is set True whatever its box holds, each complete box's entry is
    ''' set True, and incomplete boxes keep the flag they had before AllOK runs.
    ''' </summary>
    Private Sub valid(ByVal Nr As Integer)
        AllValid(Nr) = True

        If mtbVID.MaskCompleted Then
            AllValid(0) = True
        End If
        If mtbSSID.MaskCompleted Then
            AllValid(1) = True
        End If
        If mtbCH1.MaskCompleted Then
            AllValid(2) = True
        End If
        If mtbCH2.MaskCompleted Then
            AllValid(3) = True
        End If
        If mtbCH3.MaskCompleted Then
            AllValid(4) = True
        End If
        If mtbCH4.MaskCompleted Then
            AllValid(5) = True
        End If
        If mtbCH5.MaskCompleted Then
            AllValid(6) = True
        End If
        If mtbCH6.MaskCompleted Then
            AllValid(7) = True
        End If
        If mtbCH7.MaskCompleted Then
            AllValid(8) = True
        End If
        If mtbCH8.MaskCompleted Then
            AllValid(9) = True
        End If
        AllOK()

    End Sub

End Class
