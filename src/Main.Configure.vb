' Drives a device-setup form over UDP: it runs an identify sequence, asks for a firmware string
' and shows it, sets how many of the eight channel boxes are shown, filters what is typed into
' them, and lists the computer's IPv4 addresses. Identify hands its first command to a background
' worker while a UI timer fills a progress bar to 100, then sends two more commands and re-enables
' the buttons. TimerDisconnect and TimerIdentify share the time counter, and each resets it to 0
' when it finishes. Every keystroke in the channel boxes passes one punctuation filter through the
' shared ASCII and ASCIInotAllowed fields.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text


Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Declaration"
#End Region

#Region "Connect"
#Region "Disconnect"
    ''' <summary>
    ''' Only animates the progress bar: one step per tick, stopping and resetting after 100 ticks.
    ''' Because time is shared with TimerIdentify, running both timers at once would make each
    ''' advance the other's count.
    ''' </summary>
    Private Sub TimerDisconnect_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerDisconnect.Tick

        time = time + 1
        pbProgressBar.Value = time
        ' A ProgressBar's default Maximum is 100, so stopping here keeps Value from being set past
        ' its range on the next tick.
        If pbProgressBar.Value = 100 Then
            TimerDisconnect.Enabled = False
            pbProgressBar.Value = 0
            time = 0

        End If
    End Sub
#End Region
#End Region

#Region "Identify"
    ''' <summary>
    ''' Controls are disabled before the worker starts, so a second click cannot call RunWorkerAsync
    ''' while the worker is busy, which would throw.
    ''' </summary>
    Private Sub btnIdentify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIdentify.Click
        btnConnect.Enabled = False
        btnDisconnect.Enabled = False
        btnSearchArvigo.Enabled = False
        btnIdentify.Enabled = False
        DeactivateButtons()

        ' The timer and the worker run independently: the timer's 100 ticks set how long the
        ' device gets before setup starts, whether or not the Identify send has finished by then.
        TimerIdentify.Enabled = True
        BWIdentify.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Runs on a thread-pool thread, so only the Identify send happens off the UI thread.
    ''' </summary>
    Private Sub BWIdentify_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BWIdentify.DoWork
        ConvertandSendUDP(Identify)
    End Sub

    Private Sub BWIdentify_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWIdentify.RunWorkerCompleted
        BWIdentify.CancelAsync()
    End Sub


    ''' <summary>
    ''' Runs on the UI thread, so the two 200 ms sleeps freeze the form for about 0.4 s while
    ''' StartCommunication and then OpenSetup are sent in that order.
    ''' </summary>
    Private Sub TimerIdentify_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerIdentify.Tick
        time = time + 1
        pbProgressBar.Value = time
        If pbProgressBar.Value = 100 Then
            TimerIdentify.Enabled = False
            pbProgressBar.Value = 0
            time = 0
            ConvertandSendUDP(StartCommunication)
            Threading.Thread.Sleep(200)
            ConvertandSendUDP(OpenSetup)
            Threading.Thread.Sleep(200)
            ' Only Disconnect and Identify are turned back on here, while Connect and SearchArvigo
            ' stay disabled after an identify.
            ActivateButtons()
            btnDisconnect.Enabled = True
            btnIdentify.Enabled = True
        End If
    End Sub
#End Region

#Region "GetFW"
    Private Sub btnGetFWVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetFWVersion.Click
        DeactivateButtons()
        btnDisconnect.Enabled = False
        btnIdentify.Enabled = False
        ' The box is cleared and DoEvents is called so the empty box is repainted before
        ' GetFWVersion blocks the UI thread.
        AppendTextBoxes(tbFWVersion, "")
        Application.DoEvents()
        WrongDevice = False
        ' The Boolean result is not used here. The string it shows in tbFWVersion is the only
        ' feedback the user gets.
        GetFWVersion()
        ActivateButtons()
        btnDisconnect.Enabled = True
        btnIdentify.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends GetFW and, after a fixed 100 ms wait, reads whatever the answer field holds at that
    ''' moment. Only the text before the first CR is checked. If answer holds no CR, the whole
    ''' answer is used, and an empty answer yields "", which has no "SS=" and gives False.
    ''' </summary>
    Function GetFWVersion() As Boolean
        ConvertandSendUDP(GetFW)
        Threading.Thread.Sleep(100)
        Dim Request() As String
        Request = Split(answer, vbCr)      'Split Nachricht in einzelne "Bausteine"

        'Format of a Message:           "CONTENT"&CRLF which means: Teile(0)=CONTENT  Teile(1)=vbCr (shown as empty line)
        'Answers in this function:      SS=ELRINIX, Typ=Reader or Controller, Ver=x.xx.xx,
        'Example:                       SS=ELRINIX, Typ=ARVIGO, Ver=1.00.62, 
        Return FWVersionAuswerten(Request(0))
    End Function

    ''' <summary>
    ''' This strips CR and spaces and always shows the result, even when the check fails. For
    ''' example, "SS=ELRINIX, Typ=ARVIGO, Ver=1.00.62, " is shown as
    ''' "SS=ELRINIX,Typ=ARVIGO,Ver=1.00.62,". It returns True only if "SS=" occurs anywhere in the
    ''' text.
    ''' </summary>
    Function FWVersionAuswerten(ByVal FW As String) As Boolean
        Dim inext As Integer
        ' InStr is 1-based and returns 0 when the text is absent, and the search runs on the raw
        ' text before the CR and spaces are removed.
        inext = InStr(FW, "SS=")
        FW = Replace(FW, vbCr, "")
        FW = Replace(FW, " ", "")
        FWVersion = FW
        AppendTextBoxes(tbFWVersion, FWVersion)
        If inext = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Configure"
    ''' <summary>
    ''' Each channel, VID and SSID box is checked again on every text change, so its validation
    ''' state follows the typing live.
    ''' </summary>
    Private Sub mtbF1CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH1.TextChanged
        Check_mtbF1CID()
    End Sub
    Private Sub mtbF2CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH2.TextChanged
        Check_mtbF2CID()
    End Sub
    Private Sub mtbF3CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH3.TextChanged
        Check_mtbF3CID()
    End Sub
    Private Sub mtbF4CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH4.TextChanged
        Check_mtbF4CID()
    End Sub
    Private Sub mtbF5CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH5.TextChanged
        Check_mtbF5CID()
    End Sub
    Private Sub mtbF6CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH6.TextChanged
        Check_mtbF6CID()
    End Sub
    Private Sub mtbF7CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH7.TextChanged
        Check_mtbF7CID()
    End Sub
    Private Sub mtbF8CID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbCH8.TextChanged
        Check_mtbF8CID()
    End Sub
    Private Sub mtbVID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbVID.TextChanged
        Check_mtbVID()
    End Sub
    Private Sub mtbSSID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbSSID.TextChanged
        Check_mtbSSID()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Inhaltüberprüfen()
    End Sub

    ''' <summary>
    ''' Runs all ten box checks in one pass, the eight channel boxes and then VID and SSID, for the
    ''' button that checks everything at once.
    ''' </summary>
    Private Sub Inhaltüberprüfen()
        Check_mtbF1CID()
        Check_mtbF2CID()
        Check_mtbF3CID()
        Check_mtbF4CID()
        Check_mtbF5CID()
        Check_mtbF6CID()
        Check_mtbF7CID()
        Check_mtbF8CID()
        Check_mtbVID()
        Check_mtbSSID()

    End Sub


    ''' <summary>
    ''' Index 0 to 7 maps to Channel 1 to 8. Any other index, such as -1 when nothing is selected,
    ''' leaves Channel at its previous value.
    ''' </summary>
    Private Sub cbChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbChannel.SelectedIndexChanged
        If cbChannel.SelectedIndex = 0 Then Channel = 1
        If cbChannel.SelectedIndex = 1 Then Channel = 2
        If cbChannel.SelectedIndex = 2 Then Channel = 3
        If cbChannel.SelectedIndex = 3 Then Channel = 4
        If cbChannel.SelectedIndex = 4 Then Channel = 5
        If cbChannel.SelectedIndex = 5 Then Channel = 6
        If cbChannel.SelectedIndex = 6 Then Channel = 7
        If cbChannel.SelectedIndex = 7 Then Channel = 8
        Channels(Channel)
        AllOK()
    End Sub


    ''' <summary>
    ''' Builds an eight-character mask with Channel leading ones, for example Channel 3 gives
    ''' "11100000", so mtbCH1 to mtbCH3 are shown. The mask comes from the Channel field, and
    ''' Channel must be 1 to 8, because otherwise Speicher stays "" and the empty char array fails
    ''' at Aktivierung(0).
    ''' </summary>
    Private Sub Channels(ByVal Anzahl As Integer)
        Dim Speicher As String = ""
        Dim Aktivierung(8) As Char

        If Channel = 1 Then
            Speicher = "10000000"
        End If
        If Channel = 2 Then
            Speicher = "11000000"
        End If
        If Channel = 3 Then
            Speicher = "11100000"
        End If
        If Channel = 4 Then
            Speicher = "11110000"
        End If
        If Channel = 5 Then
            Speicher = "11111000"
        End If
        If Channel = 6 Then
            Speicher = "11111100"
        End If
        If Channel = 7 Then
            Speicher = "11111110"
        End If
        If Channel = 8 Then
            Speicher = "11111111"
        End If
        Aktivierung = Speicher.ToCharArray()
        ' All boxes are hidden first so that lowering the channel count also hides the boxes above
        ' the new count.
        Deactivate_mtbCH_Boxes()
        If Aktivierung(0) = "1" Then mtbCH1.Visible = True
        If Aktivierung(1) = "1" Then mtbCH2.Visible = True
        If Aktivierung(2) = "1" Then mtbCH3.Visible = True
        If Aktivierung(3) = "1" Then mtbCH4.Visible = True
        If Aktivierung(4) = "1" Then mtbCH5.Visible = True
        If Aktivierung(5) = "1" Then mtbCH6.Visible = True
        If Aktivierung(6) = "1" Then mtbCH7.Visible = True
        If Aktivierung(7) = "1" Then mtbCH8.Visible = True
    End Sub

    Private Sub Deactivate_mtbCH_Boxes()
        mtbCH1.Visible = False
        mtbCH2.Visible = False
        mtbCH3.Visible = False
        mtbCH4.Visible = False
        mtbCH5.Visible = False
        mtbCH6.Visible = False
        mtbCH7.Visible = False
        mtbCH8.Visible = False
    End Sub

    ''' <summary>
    ''' Characters the filter rejects are replaced with the null character. Everything else is
    ''' passed on in upper case, for example "a" becomes "A". The same pattern repeats for all eight
    ''' channel boxes.
    ''' </summary>
    Private Sub mtbCH1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH1.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH2.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH3.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH4.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH5.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH6.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH7.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    Private Sub mtbCH8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbCH8.KeyPress
        ASCII = e.KeyChar
        ASCII_Kontrolle()
        If ASCIInotAllowed = False Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        Else
            e.KeyChar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Works as a blacklist on the shared ASCII field. Letters, digits, space, apostrophe and
    ''' backslash are not listed and pass, while each listed punctuation mark sets ASCIInotAllowed
    ''' to True. The flag is reset first, so one rejected key does not block the next.
    ''' </summary>
    Sub ASCII_Kontrolle()
        ASCIInotAllowed = False
        If ASCII = "!" Then ASCIInotAllowed = True
        If ASCII = """" Then ASCIInotAllowed = True
        If ASCII = "#" Then ASCIInotAllowed = True
        If ASCII = "$" Then ASCIInotAllowed = True
        If ASCII = "%" Then ASCIInotAllowed = True
        If ASCII = "&" Then ASCIInotAllowed = True
        If ASCII = "(" Then ASCIInotAllowed = True
        If ASCII = ")" Then ASCIInotAllowed = True
        If ASCII = "*" Then ASCIInotAllowed = True
        If ASCII = "+" Then ASCIInotAllowed = True
        If ASCII = "," Then ASCIInotAllowed = True
        If ASCII = "-" Then ASCIInotAllowed = True
        If ASCII = "." Then ASCIInotAllowed = True
        If ASCII = "/" Then ASCIInotAllowed = True
        If ASCII = ":" Then ASCIInotAllowed = True
        If ASCII = ";" Then ASCIInotAllowed = True
        If ASCII = "<" Then ASCIInotAllowed = True
        If ASCII = "=" Then ASCIInotAllowed = True
        If ASCII = ">" Then ASCIInotAllowed = True
        If ASCII = "?" Then ASCIInotAllowed = True
        If ASCII = "@" Then ASCIInotAllowed = True
        If ASCII = "[" Then ASCIInotAllowed = True
        If ASCII = "]" Then ASCIInotAllowed = True
        If ASCII = "^" Then ASCIInotAllowed = True
        If ASCII = "_" Then ASCIInotAllowed = True
        If ASCII = "`" Then ASCIInotAllowed = True
        If ASCII = "{" Then ASCIInotAllowed = True
        If ASCII = "|" Then ASCIInotAllowed = True
        If ASCII = "¦" Then ASCIInotAllowed = True
        If ASCII = "}" Then ASCIInotAllowed = True
        If ASCII = "~" Then ASCIInotAllowed = True
        If ASCII = "´" Then ASCIInotAllowed = True
    End Sub

#End Region

#Region "Network Adapter"
    Private Sub mtbCH6_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles mtbCH6.MaskInputRejected

    End Sub
    ''' <summary>
    ''' Lists this computer's IPv4 addresses in lbNetworkAdapter, one item each, and returns their
    ''' count.
    ''' </summary>
    Function CheckNetworkAdapter() As Integer
        lbNetworkAdapter.Items.Clear()
        Dim AdapterArray() As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList
        For Each adapter In AdapterArray
            ' Compares the enum names as strings. Both AddressFamily.InterNetwork and
            ' ProtocolFamily.InterNetwork render as "InterNetwork", so only IPv4 addresses are
            ' listed.
            If adapter.AddressFamily.ToString() = ProtocolFamily.InterNetwork.ToString() Then
                lbNetworkAdapter.Items.Add(adapter.ToString())
            End If
        Next
        Return lbNetworkAdapter.Items.Count
    End Function
    ''' <summary>
    ''' With two or more IPv4 addresses, the form switches to adapter selection with the first
    ''' address preselected and hides Connect, Disconnect and Identify. With zero or one address,
    ''' only Multinetwork is cleared and the layout stays as it is.
    ''' </summary>
    Private Sub btnRefreshNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshNetwork.Click
        Dim i As Integer
        i = CheckNetworkAdapter()
        If i >= 2 Then
            btnRefreshNetwork.Visible = True
            Multinetwork = True
            lbNetworkAdapter.SelectedIndex = 0
            gbARVIGOSetup.Visible = False
            gbNetworkSetup.Visible = True
            gbNetworkAdapter.Visible = True
            btnConnect.Visible = False
            btnDisconnect.Visible = False
            btnIdentify.Visible = False
        Else
            Multinetwork = False
        End If
    End Sub

#End Region

#Region "Delegates"
    'Delegates for Cross Threading
    Private Delegate Sub AppendTextBoxDelegate(ByVal TB As TextBox, ByVal txt As String)
    ''' <summary>
    ''' The ComboBox form takes an index, not text, unlike the text-based delegates around it.
    ''' </summary>
    Private Delegate Sub AppendComboBoxDelegate(ByVal CB As ComboBox, ByVal Nr As Integer)
    Private Delegate Sub AppendRichTextBoxDelegate(ByVal RTB As RichTextBox, ByVal txt As String)
    Private Delegate Sub AppendCheckBoxDelegate(ByVal CB As CheckBox, ByVal Checked As Boolean)
    Private Delegate Sub AppendButtonDelegate(ByVal BTN As Button, ByVal Value As Boolean)
    Private Delegate Sub AppendMaskedTextBoxDelegate(ByVal MTB As MaskedTextBox, ByVal txt As String)
#End Region
#Region "RGB"
    'Ändert die Farbe der Menüleiste
    Public Class MyRenderer
        Inherits System.Windows.Forms.ToolStripProfessionalRenderer

        ''' <summary>
        ''' Fills the item's whole bounds with one fixed color and does not call the base method, so
        ''' the professional renderer's own highlight is never drawn. The rectangle starts at
        ''' Point.Empty because the graphics are already in the item's own coordinates, and Using
        ''' disposes the brush after each paint.
        ''' </summary>
        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            Dim rc As New Rectangle(Point.Empty, e.Item.Size)
            ' Selected and unselected items are filled alike.
            Dim fillColor As Color = Color.FromArgb(0, 97, 125)

            Using brush As New SolidBrush(fillColor)
                e.Graphics.FillRectangle(brush, rc)
            End Using
        End Sub
    End Class
#End Region
End Class
