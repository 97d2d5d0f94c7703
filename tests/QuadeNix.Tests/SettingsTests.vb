Imports System.Net.Sockets
Imports System.Reflection

Public Class SettingsTests

    ''' <summary>
    ''' The button state is read on the form's thread, the same way as every other control read
    ''' here.
    ''' </summary>
    Private Shared Function SendEnabled(ByVal window As MainWindow) As Boolean
        Return window.Ui(Function() window.Form.btnSendSettings.Enabled)
    End Function

    ''' <summary>Enters both IDs, the channel count and that many names.</summary>
    Private Shared Sub Enter(ByVal window As MainWindow, ByVal volume As String, ByVal source As String, ParamArray names As String())
        window.Type(window.Form.mtbVID, volume)
        window.Type(window.Form.mtbSSID, source)
        ' SelectedIndex is the channel count minus one; for example, three names select index 2.
        window.Ui(Sub() window.Form.cbChannel.SelectedIndex = names.Length - 1)
        Dim boxes As MaskedTextBox() = {window.Form.mtbCH1, window.Form.mtbCH2, window.Form.mtbCH3}
        ' Only the first names.Length boxes are typed into, and there are three boxes, so at most
        ' three names can be entered.
        For index As Integer = 0 To names.Length - 1
            window.Type(boxes(index), names(index))
        Next
    End Sub

    <Fact>
    Public Sub EnteringSettingsEnablesSendOnlyWhenComplete()
        Using window As New MainWindow()
            ' The count shows that many name boxes.
            window.Ui(Sub() window.Form.cbChannel.SelectedIndex = 2)
            ' Index 2 means three channels, so the fourth name box stays hidden.
            Assert.Equal({True, True, True, False}, window.Ui(Function() {window.Form.mtbCH1.Visible, window.Form.mtbCH2.Visible, window.Form.mtbCH3.Visible, window.Form.mtbCH4.Visible}))
            ' A name box upper-cases letters and refuses the listed signs.
            ' Mono's MaskedTextBox does not raise KeyPress, so its handler gets the key as .NET hands it on.
            Dim letter As New KeyPressEventArgs("a"c)
            Dim sign As New KeyPressEventArgs("#"c)
            For Each key As KeyPressEventArgs In {letter, sign}
                ' The handler gets the same event-args objects, so any change it makes to KeyChar
                ' can be read from them afterwards.
                window.Ui(Sub() GetType(Main).GetMethod("mtbCH1_KeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window.Form, {window.Form.mtbCH1, key}))
            Next
            ' The letter "a" comes back as "A", and the refused sign "#" comes back as ChrW(0).
            Assert.Equal({"A"c, ChrW(0)}, {letter.KeyChar, sign.KeyChar})
            ' Complete but not connected.
            Enter(window, "1234", "0042", "AB1", "CD2", "EF3")
            Assert.False(SendEnabled(window))
            ' Once connected, the complete entries enable Send.
            ConnectionTests.Connect(window)
            Assert.True(SendEnabled(window))
            ' A two-digit ID is incomplete, so Send is disabled.
            window.Type(window.Form.mtbVID, "12")
            Assert.False(SendEnabled(window))
            window.Type(window.Form.mtbVID, "1234")
            Assert.True(SendEnabled(window))
            ' Two channels, the second name cleared: the hidden third name does not count.
            window.Ui(Sub() window.Form.cbChannel.SelectedIndex = 1)
            Assert.True(SendEnabled(window))
            window.Type(window.Form.mtbCH2, "")
            Assert.False(SendEnabled(window))
        End Using
    End Sub

    <Fact>
    Public Sub SendSettingsGivesTheDeviceTheEnteredValues()
        Using window As New MainWindow()
            ConnectionTests.Connect(window)
            Enter(window, "1234", "0042", "AB1", "CD2", "EF3")
            Dim before As Integer = MainWindow.DeviceLog().Length
            window.Click(window.Form.btnSendSettings)
            window.WaitFor(Function() MainWindow.DeviceLog().Contains("10001: &CC="), "the settings to be sent")
            Dim sent As String = MainWindow.DeviceLog().Substring(before)
            For Each command As String In {"&VID=1234:", "&SID=0042:", "&1CN=AB1:", "&2CN=CD2:", "&3CN=EF3:", "&CC=3:"}
                ' Each command appears on the device port 10001 followed by a space, so the
                ' trailing space stops a longer value from matching.
                Assert.Contains("10001: " & command & " ", sent)
            Next
            ' Waiting for the Get button to be enabled again lets the send finish before Dispose
            ' disconnects.
            window.WaitFor(Function() window.Form.btnGetSettings.Enabled, "Send to end")
        End Using
    End Sub

    <Fact>
    Public Sub GetSettingsShowsWhatTheDeviceHolds()
        ' What the device holds, set by the panel's own commands.
        Using panel As New UdpClient()
            ' The device's values are set by sending commands straight to its port 10001 before
            ' the form opens, each one ended with a carriage return.
            For Each command As String In {"&VID=4321:", "&SID=0777:", "&1CN=XY1:", "&2CN=ZZ2:", "&CC=2:"}
                Dim data As Byte() = Text.Encoding.ASCII.GetBytes(command & vbCr)
                panel.Send(data, data.Length, "198.51.100.20", 10001)
            Next
        End Using
        Using window As New MainWindow()
            ConnectionTests.Connect(window)
            window.Click(window.Form.btnGetSettings)
            window.WaitFor(Function() window.Form.mtbVID.Text = "4321" AndAlso window.Form.btnGetSettings.Enabled, "the settings")
            ' Index 1 means two channels, which is why the third name box is hidden.
            Assert.Equal({"4321", "0777", "XY1", "ZZ2", "1"}, window.Ui(Function() {window.Form.mtbVID.Text, window.Form.mtbSSID.Text, window.Form.mtbCH1.Text, window.Form.mtbCH2.Text, CStr(window.Form.cbChannel.SelectedIndex)}))
            Assert.False(window.Ui(Function() window.Form.mtbCH3.Visible))
            Assert.True(SendEnabled(window))
        End Using
    End Sub

    <Fact>
    Public Sub HiddenButton1ChecksEveryBox()
        Using window As New MainWindow()
            Enter(window, "1234", "0042", "AB1")
            ' AllValid is the form's own array, so after it is cleared here, whatever the handler
            ' writes to it can be read afterwards.
            Dim flags As Boolean() = CType(window.Field("AllValid"), Boolean())
            window.Ui(Sub() Array.Clear(flags, 0, flags.Length))
            window.Raise(window.Form.Button1, "OnClick", EventArgs.Empty)
            ' Only one name and a count of one were entered, so just the first three flags are
            ' set.
            Assert.Equal({True, True, True, False}, window.Ui(Function() flags.Take(4).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub HiddenAddressBoxSetsTheDeviceAddress()
        Using window As New MainWindow()
            window.Type(window.Form.mtbIPArvigo, "198.051.100")
            ' An address of three octets leaves IPArvigo unset.
            Assert.Null(window.Field("IPArvigo"))
            window.Type(window.Form.mtbIPArvigo, "198.051.100.007")
            Assert.Equal("198.51.100.7", window.Field("IPArvigo"))
        End Using
    End Sub

End Class
