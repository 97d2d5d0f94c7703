' Declares the Main window: its menu, group boxes, input fields, status strip, BackgroundWorkers
' and timers as WithEvents fields, along with connection flags, network objects, receive buffers
' and a set of short text command strings. The constructor only calls InitializeComponent, and
' Dispose releases the components container before the base Form cleans up. The network state
' includes one UdpClient with its receive endpoint shared by every Main instance, a TcpListener
' for port 23, and a Socket. The command strings start with '&', '#' or '!'.
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.Cryptography

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is disposed even if releasing the components
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone. components stays Nothing when no designer component needed a
            ' container, and the check skips it then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on both the disposing and the finalizer path, so the Form's own window and
            ' handle are always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause follows the field. Assigning a new
    ''' object detaches handlers from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents MSMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MSARVIGOSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSNetworkSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbARVIGOSetup As System.Windows.Forms.GroupBox
    Friend WithEvents gbNetworkSetup As System.Windows.Forms.GroupBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents pbLogo1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' BackgroundWorker DoWork runs on a thread-pool thread, so work there must not touch these
    ''' controls directly. The ProgressChanged and RunWorkerCompleted events are raised back on the
    ''' UI thread.
    ''' </summary>
    Friend WithEvents BWClient As System.ComponentModel.BackgroundWorker
    Friend WithEvents BWConnect As System.ComponentModel.BackgroundWorker
    Friend WithEvents gbArvigoSetIP As System.Windows.Forms.GroupBox
    Friend WithEvents mtbIPArvigoNew As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbIPArvigoNew As System.Windows.Forms.Label
    Friend WithEvents btnSetIPArvigo As System.Windows.Forms.Button
    Friend WithEvents gbDSPIP As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetIPDSPnew As System.Windows.Forms.Button
    Friend WithEvents mtbIPDSPNew As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbIPDSPNew As System.Windows.Forms.Label
    Friend WithEvents gbSetIP As System.Windows.Forms.GroupBox
    Friend WithEvents mtbIPArvigo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbIPArvigo As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnGetSettings As System.Windows.Forms.Button
    Friend WithEvents gbSetxPicoIP As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetxPicoIP As System.Windows.Forms.Button
    Friend WithEvents mtbIPxPicoNew As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbIPxPicoNew As System.Windows.Forms.Label
    Friend WithEvents gbFindArvigo As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearchArvigo As System.Windows.Forms.Button
    Friend WithEvents lbARVIGO As System.Windows.Forms.ListBox
    Friend WithEvents btnSendSettings As System.Windows.Forms.Button
    Friend WithEvents BWClientSend As System.ComponentModel.BackgroundWorker
    Friend WithEvents SSBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents pbProgressBar As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can update controls
    ''' without marshalling. They also never overlap with other UI event handlers.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents tbIPDSPSet As System.Windows.Forms.TextBox
    Friend WithEvents btnGetDSPIP As System.Windows.Forms.Button
    Friend WithEvents lbDSPIPaddress As System.Windows.Forms.Label
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDSPortNr As System.Windows.Forms.Label
    Friend WithEvents tbPortDSPSet As System.Windows.Forms.TextBox
    Friend WithEvents lbDSPPortNew As System.Windows.Forms.Label
    Friend WithEvents tbCommandTest As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents tbOut As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents mtbSSID As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbVID As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH8 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH7 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH6 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH5 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtbCH1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbSourceSelectorID As System.Windows.Forms.Label
    Friend WithEvents lbChannel As System.Windows.Forms.Label
    Friend WithEvents lbVolumeID As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents btnIdentify As System.Windows.Forms.Button
    Friend WithEvents BWDisconnect As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerDisconnect As System.Windows.Forms.Timer
    Friend WithEvents TimerConnect As System.Windows.Forms.Timer
    Friend WithEvents gbNetworkAdapter As System.Windows.Forms.GroupBox
    Friend WithEvents lbNetworkAdapter As System.Windows.Forms.ListBox
    Friend WithEvents BWGetIPDSP As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents gbFWVersion As System.Windows.Forms.GroupBox
    Friend WithEvents tbFWVersion As System.Windows.Forms.TextBox
    Friend WithEvents btnGetFWVersion As System.Windows.Forms.Button
    Friend WithEvents lbFWVersion As System.Windows.Forms.Label
    Friend WithEvents lbDisconnectInfo2 As System.Windows.Forms.Label
    Friend WithEvents lbDisconnectInfo1 As System.Windows.Forms.Label
    Friend WithEvents BWSetDSPIP As System.ComponentModel.BackgroundWorker
    Friend WithEvents BWIdentify As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerIdentify As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents btnRefreshNetwork As System.Windows.Forms.Button

    Dim cultInfo As System.Globalization.CultureInfo
    Private time As Integer = 0
    ''' <summary>
    ''' Declared As Object, so any member access on it is late-bound and is only checked at run
    ''' time.
    ''' </summary>
    Dim IPGlobalProperties As Object
    Dim test As Boolean = False
    Dim success As Boolean
    Dim finished As Boolean = False
    Dim CorrectDevice As Boolean = False
    Dim Connected As Boolean = False
    Dim Channel As Integer = 0
    Dim ASCII As Char
    Dim ASCIInotAllowed As Boolean
    Dim Germany As Boolean
    Dim IPArvigo As String
    Dim IPArvigoNew As String
    Dim IPDSPchanged As Boolean
    Dim IPDSP As String
    Dim IPXPico As String
    Dim IPDSPSet As String
    Dim IPDSPSetold As String
    Dim RemotePort As String
    Dim Multinetwork As Boolean
    Dim IPSelected As Boolean
    Dim IP As String
    ''' <summary>
    ''' VB array bounds give the upper index, so each array holds four strings, indices 0 to 3, one
    ''' per octet of a dotted IPv4 address such as 192.168.0.10.
    ''' </summary>
    Dim IPArray(3), IPArvigoArray(3) As String
    Dim WrongAdapter As Boolean

    ''' <summary>
    ''' Shared, so every Main instance uses the same client and endpoint. Replacing either affects
    ''' all of them.
    ''' </summary>
    Dim Shared client As UdpClient
    Dim Shared receivePoint As IPEndPoint
    ''' <summary>
    ''' Upper bounds again: IP_UDP and MAC_UDP hold 1001 entries each (0 to 1000) and XpicoDevices
    ''' holds 11 (0 to 10).
    ''' </summary>
    Dim IP_UDP(1000), MAC_UDP(1000), XpicoDevices(10) As String
    ''' <summary>
    ''' Built during field initialization, before the constructor body runs. The port is only bound
    ''' once Start is called on it, so creating the form does not occupy port 23.
    ''' </summary>
    Dim TcpListener As New Net.Sockets.TcpListener(23)
    Dim remoteIPAddress As IPAddress
    Dim ep As IPEndPoint
    Dim tnSocket As Socket
    Dim Command As String
    Dim SendBytes() As Byte
    ''' <summary>
    ''' Holds 10001 bytes. The bytes buffer below holds 100000 (0 to 99999), so any single read is
    ''' capped by the buffer it targets.
    ''' </summary>
    Dim inStream(10000) As Byte
    Dim returndata As String
    Dim bytes(99999) As Byte
    ''' <summary>
    ''' 37 validity flags, indices 0 to 36, all False until set.
    ''' </summary>
    Dim AllValid(36) As Boolean


    Dim FaderValue As String
    ''' <summary>
    ''' OpenSetup and CloseSetup differ only in the digit 1 or 0. GetAll, Identify and GetFW are
    ''' complete commands ending in ':'.
    ''' </summary>
    Dim StartCommunication As String = "NAK"
    Dim OpenSetup As String = "&set1:"
    Dim CloseSetup As String = "&set0:"
    Dim GetAll As String = "&?:"
    Dim Identify As String = "&X:"
    Dim GetFW As String = "&|:"
    ''' <summary>
    ''' Unlike the complete commands above, these prefixes end in '=' with no terminating ':'.
    ''' SetCHname is only the bare '&amp;'.
    ''' </summary>
    Dim SetSourceSelectorID As String = "&SID="
    Dim SetVolumeID As String = "&VID="
    Dim SetCHname As String = "&"
    Dim SetAmountCH As String = "&CC="
    Dim FWVersion As String = ""
    ''' <summary>
    ''' These hold the same text as ButtonDirCmd and ButtonPresetCmd further down. Editing one pair
    ''' leaves the other unchanged.
    ''' </summary>
    Dim ButtonDirection As String = "#?"
    Dim ButtonPreset As String = "#%"
    Dim answer As String
    Dim Fader1 As String
    Dim Fader2 As String
    Dim Fader3 As String
    Dim Fader4 As String
    Dim Fader5 As String
    Dim Fader6 As String
    Dim Fader7 As String
    Dim Fader8 As String
    Dim VolumeID As String
    Dim SourceSelectorID As String
    Dim AnzCH As String
    ''' <summary>
    ''' The channel count is kept twice: as text in AnzCH and as an Integer here that starts at 0.
    ''' The two fields are not linked.
    ''' </summary>
    Dim AnzahlKanale As Integer = 0
    Dim Fader4max As String
    Dim Fader5max As String
    Dim Fader6max As String
    Dim Fader7max As String
    Dim Fader8max As String
    Dim Button1ID As String
    Dim Button2ID As String
    Dim Button3ID As String
    Dim Button4ID As String
    Dim Button1Preset As String
    Dim Button2Preset As String
    Dim Button3Preset As String
    Dim Button4Preset As String
    Dim Button1Dir As String
    Dim Button2Dir As String
    Dim Button3Dir As String
    Dim Button4Dir As String
    Dim LED1ID As String
    Dim LED2ID As String
    Dim LED3ID As String
    Dim LED4ID As String
    Dim DSP As String
    Dim Heartbeat As String
    Dim HeartbeatID As String


    ''' <summary>
    ''' Every command here starts with '#', and the second character selects the kind of setting:
    ''' '&amp;' for button ID, '?' for direction, '%' for preset, '&lt;' for heartbeat, '$' for DSP,
    ''' '(' for LED ID and '[' for fader maximum.
    ''' </summary>
    Dim ButtonIDCmd As String = "#&"
    Dim ButtonDirCmd As String = "#?"
    Dim ButtonPresetCmd As String = "#%"
    Dim HeartbeatCmd As String = "#<"
    Dim SelectDSPCmd As String = "#$"
    Dim LEDIDCmd As String = "#("
    Dim FadermaxCmd As String = "#["
    Dim FaderBlockSet As String = ""
    Dim ButtonCmd As String = "!Button"
    Dim ButtonBlockSet As String = ""
    Dim DSPSystemSet As String = ""
    ''' <summary>
    ''' Starts with '!' like ButtonCmd above, while the '#' commands start with '#'.
    ''' </summary>
    Dim DSPTesiraSet As String = "!System0]"
    Dim DSPNexiaSet As String = ""
    Dim Nexia As Boolean
    Dim LEDBlockSet As String = ""

    Dim WrongDevice As Boolean = False
    Dim IPvalid As Boolean = False
    Dim ArvigoFound As Boolean = False
    Dim PIwebpage As String = "www.vendor.example"

    ''' <summary>
    ''' Instance field initializers, including the TcpListener and the command strings, have already
    ''' run when InitializeComponent is called here. The designer controls exist only after this
    ''' call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
