''' <summary>
''' Covers a search that lists the device, a search that gets no answer, and moving the device to a
''' new address with Set. MoveDevice is shared with ConnectionTests; it types an address, clicks Set
''' and waits for the search that follows to list the device at its new place. The no-answer test
''' freezes the device process with SIGSTOP and always resumes it in a Finally.
''' </summary>
Public Class SearchTests

    <Fact>
    Public Sub SearchListsTheDeviceAndChoosingItSetsItsAddress()
        Using window As New MainWindow()
            window.Click(window.Form.btnSearchArvigo)
            window.WaitFor(Function() window.Form.lbARVIGO.Items.Count > 0, "the device list")
            ' Each list entry is the address, four spaces, then "MAC:" and the MAC address.
            Assert.Equal({"198.51.100.20    MAC: 00:1B:05:A3:B4:C5"}, window.Ui(Function() window.Form.lbARVIGO.Items.Cast(Of String)().ToArray()))
            ' Choosing the entry stores only the address, without the MAC text, in the form's
            ' private IPArvigo field.
            Assert.Equal("198.51.100.20", window.Field("IPArvigo"))
            Assert.True(window.Ui(Function() window.Form.btnConnect.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub NoAnswerGivesTheMessage()
        Dim device As String = Environment.GetEnvironmentVariable("ELRINIX_DEVICE_PID")
        Using window As New MainWindow()
            ' The device is frozen after the form is shown, so only the search goes unanswered.
            MainWindow.Shell("kill -STOP " & device)
            Try
                window.Click(window.Form.btnSearchArvigo)
                Assert.Equal("No ARVIGO found", MainWindow.CloseMessage())
            Finally
                MainWindow.Shell("kill -CONT " & device)
            End Try
            ' The search button is enabled again only after the search ends, which follows the
            ' message.
            window.WaitFor(Function() window.Form.btnSearchArvigo.Enabled, "the search to end")
            Assert.Equal(0, window.Ui(Function() window.Form.lbARVIGO.Items.Count))
            Assert.False(window.Ui(Function() window.Form.btnConnect.Enabled))
        End Using
    End Sub

    ''' <summary>Set ELRINIX IP with the address typed in, then the search that follows it.</summary>
    Public Shared Sub MoveDevice(ByVal window As MainWindow, ByVal address As String, ByVal listed As String)
        window.Type(window.Form.mtbIPxPicoNew, address)
        Assert.True(window.Ui(Function() window.Form.btnSetxPicoIP.Enabled))
        window.Click(window.Form.btnSetxPicoIP)
        ' The wait needs exactly one entry that starts with the new address, which excludes a list
        ' still showing the old place.
        window.WaitFor(Function() window.Form.lbARVIGO.Items.Count = 1 AndAlso CStr(window.Form.lbARVIGO.Items(0)).StartsWith(listed), "the device at " & listed)
    End Sub

    <Fact>
    Public Sub SetELRINIXIPMovesTheDevice()
        Using window As New MainWindow()
            window.Click(window.Form.MSNetworkSetup)
            ' No device found yet: a complete address does not enable Set.
            window.Type(window.Form.mtbIPxPicoNew, "198.051.100.021")
            Assert.False(window.Ui(Function() window.Form.btnSetxPicoIP.Enabled))
            ConnectionTests.Search(window)
            ' Three octets are an incomplete address, so Set stays disabled.
            window.Type(window.Form.mtbIPxPicoNew, "198.051.100")
            Assert.False(window.Ui(Function() window.Form.btnSetxPicoIP.Enabled))
            ' An octet above 255 throws before the port is taken and the buttons are disabled.
            window.Type(window.Form.mtbIPxPicoNew, "198.051.100.300")
            ' Raise runs OnClick synchronously through Invoke, so the handler's exception reaches
            ' the test; Click posts its call with BeginInvoke, and no exception would come back
            ' from it.
            Assert.ThrowsAny(Of Exception)(Sub() window.Raise(window.Form.btnSetxPicoIP, "OnClick", EventArgs.Empty))
            ' A new search works after the throw, which shows that the search was not left
            ' disabled.
            ConnectionTests.Search(window)
            MoveDevice(window, "198.051.100.021", "198.51.100.21 ")
            ' The hidden "Set ARVIGO IP" group moves it back through the same Set.
            window.Type(window.Form.mtbIPArvigoNew, "198.051.100.020")
            Assert.True(window.Ui(Function() window.Form.btnSetIPArvigo.Enabled))
            ' Raise runs the handler to its end on the form's thread, so the list is checked right
            ' afterwards with no wait.
            window.Raise(window.Form.btnSetIPArvigo, "OnClick", EventArgs.Empty)
            Assert.StartsWith("198.51.100.20 ", window.Ui(Function() CStr(window.Form.lbARVIGO.Items(0))))
        End Using
    End Sub

End Class
