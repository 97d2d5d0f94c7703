Public Class ConnectionTests

    Public Shared Sub Search(ByVal window As MainWindow)
        window.Click(window.Form.btnSearchArvigo)
        ' The list can fill before the search has finished, so the wait also needs the search
        ' button enabled again; without that, the next click could land on a busy form.
        window.WaitFor(Function() window.Form.lbARVIGO.Items.Count = 1 AndAlso window.Form.btnSearchArvigo.Enabled, "the device list")
    End Sub

    Private Shared Function GetDSPAddress(ByVal window As MainWindow) As String
        ' Clearing the box first means the text read after the wait is this Get's answer and not
        ' one left over from earlier.
        window.Ui(Sub() window.Form.tbIPDSPSet.Text = "")
        window.Click(window.Form.btnGetDSPIP)
        ' Get disables the setup menu item and its own button while it runs, so both being enabled
        ' again marks its end.
        window.WaitFor(Function() window.Form.MSARVIGOSetup.Enabled AndAlso window.Form.btnGetDSPIP.Enabled, "Get to end")
        Return window.Ui(Function() window.Form.tbIPDSPSet.Text)
    End Function

    Private Shared Sub SetDSPAddress(ByVal window As MainWindow, ByVal address As String)
        window.Type(window.Form.mtbIPDSPNew, address)
        ' Set is enabled only when the typed address is complete and a device has been found, as
        ' SetWritesTheDeviceRemoteAddress shows.
        Assert.True(window.Ui(Function() window.Form.btnSetIPDSPnew.Enabled))
        window.Click(window.Form.btnSetIPDSPnew)
        ' The box is emptied when Set ends; trimming the mask's dots and spaces lets an emptied
        ' box compare equal to "".
        window.WaitFor(Function() window.Form.MSARVIGOSetup.Enabled AndAlso window.Form.mtbIPDSPNew.Text.Trim("."c, " "c) = "", "Set to end")
    End Sub

    ''' <summary>Search, then Connect: the device's output points at this computer.</summary>
    Public Shared Sub Connect(ByVal window As MainWindow)
        Search(window)
        window.Click(window.Form.btnConnect)
        window.WaitFor(Function() window.Form.btnDisconnect.Enabled, "the connection")
        Assert.Equal("198.51.100.1:48630", SavedRemote())
    End Sub

    ''' <summary>Disconnect: the device's earlier remote address is written back.</summary>
    Private Shared Sub Disconnect(ByVal window As MainWindow)
        window.Click(window.Form.btnDisconnect)
        ' The wait is 60 seconds here instead of the default 30.
        window.WaitFor(Function() window.Form.btnConnect.Enabled AndAlso window.Form.MSNetworkSetup.Enabled, "the disconnect", 60)
        ' Disconnect must have sent "&set0:" on port 10001, where Connect sends "&set1:".
        Assert.Contains("10001: &set0:", MainWindow.DeviceLog())
        Assert.Equal("198.51.100.250:48630", SavedRemote())
    End Sub

    ' The remote address and port that the device saved last.
    Private Shared Function SavedRemote() As String
        Dim log As String = MainWindow.DeviceLog()
        Dim start As Integer = log.LastIndexOf("saved, remote ") + "saved, remote ".Length
        Return log.Substring(start, log.IndexOf(vbLf, start) - start)
    End Function

    <Fact>
    Public Sub GetShowsTheDeviceRemoteAddress()
        Using window As New MainWindow()
            Search(window)
            window.Click(window.Form.MSNetworkSetup)
            Assert.Equal("198.51.100.250", GetDSPAddress(window))
        End Using
    End Sub

    <Fact>
    Public Sub GetAndSetInAnotherRangeGiveTheMessage()
        Using window As New MainWindow()
            window.Click(window.Form.MSNetworkSetup)
            Search(window)
            ' The device moves to another subnet. The trailing space in the listed text stops a
            ' prefix match from accepting a longer address such as 203.0.113.201.
            SearchTests.MoveDevice(window, "203.000.113.020", "203.0.113.20 ")
            Try
                window.Click(window.Form.btnGetDSPIP)
                Assert.Equal("Wrong IP-range!", MainWindow.CloseMessage())
                window.WaitFor(Function() window.Form.MSARVIGOSetup.Enabled, "Get to end")
                Assert.Equal("", window.Ui(Function() window.Form.tbIPDSPSet.Text))
                ' Set opens no session either, and ends as Get does.
                window.Type(window.Form.mtbIPDSPNew, "198.051.100.077")
                window.Click(window.Form.btnSetIPDSPnew)
                Assert.Equal("Wrong IP-range!", MainWindow.CloseMessage())
                window.WaitFor(Function() window.Form.MSARVIGOSetup.Enabled, "Set to end")
            Finally
                ' The device moves back even when an assertion fails, so later tests still find it
                ' at 198.51.100.20.
                SearchTests.MoveDevice(window, "198.051.100.020", "198.51.100.20 ")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SetWritesTheDeviceRemoteAddress()
        Using window As New MainWindow()
            window.Click(window.Form.MSNetworkSetup)
            ' No device found yet: a complete address does not enable Set.
            window.Type(window.Form.mtbIPDSPNew, "198.051.100.077")
            Assert.False(window.Ui(Function() window.Form.btnSetIPDSPnew.Enabled))
            Search(window)
            SetDSPAddress(window, "198.051.100.077")
            ' The zero-padded octets that were typed come back without their leading zeros.
            Assert.Equal("198.51.100.77", GetDSPAddress(window))
            SetDSPAddress(window, "198.051.100.250")
            Assert.Equal("198.51.100.250", GetDSPAddress(window))
        End Using
    End Sub

    <Fact>
    Public Sub ConnectShowsTheConnectedPageAndDisconnectRestores()
        Using window As New MainWindow()
            Connect(window)
            Assert.Contains("10001: &set1:", MainWindow.DeviceLog())
            Assert.True(window.Ui(Function() window.Form.gbFWVersion.Visible AndAlso window.Form.lbDisconnectInfo1.Visible AndAlso window.Form.btnIdentify.Enabled))
            Assert.False(window.Ui(Function() window.Form.MSNetworkSetup.Enabled OrElse window.Form.btnConnect.Enabled OrElse window.Form.btnSearchArvigo.Enabled))
            Assert.Equal("SS=ELRINIX,Typ=ARVIGO,Ver=1.00.62,", window.Ui(Function() window.Form.tbFWVersion.Text))
            Disconnect(window)
            Assert.False(window.Ui(Function() window.Form.gbFWVersion.Visible OrElse window.Form.btnDisconnect.Enabled))
            ' A device slow to open its menu: the setup session is opened again, once, and connects.
            Dim device As String = Environment.GetEnvironmentVariable("ELRINIX_DEVICE_PID")
            ' SIGSTOP freezes the device process for two seconds, so the first setup session gets
            ' no answer. The Finally always sends SIGCONT, so the device is never left frozen.
            MainWindow.Shell("kill -STOP " & device)
            Try
                window.Click(window.Form.btnConnect)
                Threading.Thread.Sleep(2000)
            Finally
                MainWindow.Shell("kill -CONT " & device)
            End Try
            window.WaitFor(Function() window.Form.btnDisconnect.Enabled, "the connection")
            Assert.Equal("198.51.100.1:48630", SavedRemote())
        End Using
    End Sub

    <Fact>
    Public Sub FirmwareVersionShowsTheDeviceAnswer()
        Using window As New MainWindow()
            Connect(window)
            ' Emptying the box lets the wait below see only the new answer.
            window.Ui(Sub() window.Form.tbFWVersion.Text = "")
            window.Click(window.Form.btnGetFWVersion)
            window.WaitFor(Function() window.Form.tbFWVersion.Text <> "", "the firmware version")
            Assert.Equal("SS=ELRINIX,Typ=ARVIGO,Ver=1.00.62,", window.Ui(Function() window.Form.tbFWVersion.Text))
        End Using
    End Sub

    <Fact>
    Public Sub IdentifyMakesTheDeviceIdentifyItself()
        Using window As New MainWindow()
            Connect(window)
            ' Only the log written after this length is checked, so earlier tests' commands cannot
            ' satisfy the pattern.
            Dim before As Integer = MainWindow.DeviceLog().Length
            window.Click(window.Form.btnIdentify)
            ' Identify disables its button during a countdown, so waiting for it to be enabled
            ' again, for up to 60 seconds, waits for the whole sequence.
            window.WaitFor(Function() window.Form.btnIdentify.Enabled, "the countdown", 60)
            Dim sent As String = MainWindow.DeviceLog().Substring(before)
            ' The pattern requires this order: identify, then a NAK on port 10001, then "&set1:".
            ' (.|\n) is used because "." does not match a newline.
            Assert.Matches("identify(.|\n)*10001: NAK (.|\n)*10001: &set1:", sent)
        End Using
    End Sub

End Class
