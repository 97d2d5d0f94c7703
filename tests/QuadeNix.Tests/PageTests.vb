Public Class PageTests

    <Fact>
    Public Sub MenuSwitchesBetweenThePages()
        Using window As New MainWindow()
            window.Click(window.Form.MSNetworkSetup)
            window.WaitFor(Function() window.Form.gbNetworkSetup.Visible AndAlso Not window.Form.gbARVIGOSetup.Visible, "the Network setup page")
            ' With only one adapter, the adapter group stays hidden on the Network setup page.
            Assert.False(window.Ui(Function() window.Form.gbNetworkAdapter.Visible))
            window.Click(window.Form.MSARVIGOSetup)
            window.WaitFor(Function() window.Form.gbARVIGOSetup.Visible AndAlso Not window.Form.gbNetworkSetup.Visible, "the ELRINIX setup page")
        End Using
    End Sub

    <Fact>
    Public Sub SeveralAdaptersAreListedAndTheChosenOneSearches()
        ' The address has to exist before MainWindow creates the form, because Main_Load is what
        ' reads the adapters.
        MainWindow.Shell("ip addr add 198.51.100.2/24 dev qnx-pc")
        Try
            ' The form is not waited for here, because Main_Load's message box would hold off
            ' Shown; CloseMessage closes it, and then WaitShown is called.
            Using window As New MainWindow(untilShown:=False)
                Assert.Equal("Choose your Network adapter", MainWindow.CloseMessage())
                window.WaitShown()
                Assert.True(window.Ui(Function() window.Form.gbNetworkAdapter.Visible AndAlso window.Form.gbNetworkSetup.Visible))
                Assert.False(window.Ui(Function() window.Form.btnConnect.Visible))
                ' The items are sorted first, so the assertion does not depend on the order in
                ' which the adapters were listed.
                Assert.Equal({"198.51.100.1", "198.51.100.2"}, window.Ui(Function() window.Form.lbNetworkAdapter.Items.Cast(Of String)().OrderBy(Function(a) a).ToArray()))
                window.Ui(Sub() window.Form.lbNetworkAdapter.SelectedItem = "198.51.100.2")
                ConnectionTests.Search(window)
                ' The device log shows that the search went out from the chosen adapter's address.
                Assert.Contains("search from 198.51.100.2:", MainWindow.DeviceLog())
                Assert.True(window.Ui(Function() window.Form.btnConnect.Enabled))
                ' The ELRINIX setup page brings back what the start hid.
                window.Click(window.Form.MSARVIGOSetup)
                window.WaitFor(Function() window.Form.btnConnect.Visible AndAlso Not window.Form.gbNetworkAdapter.Visible, "the ELRINIX setup page")
                window.Click(window.Form.MSNetworkSetup)
                window.WaitFor(Function() window.Form.gbNetworkAdapter.Visible, "the adapter list")
                ' Once the second address is deleted, Refresh should leave a single adapter and
                ' turn Multinetwork off.
                MainWindow.Shell("ip addr del 198.51.100.2/24 dev qnx-pc")
                window.Click(window.Form.btnRefreshNetwork)
                window.WaitFor(Function() window.Form.lbNetworkAdapter.Items.Count = 1, "one adapter")
                Assert.False(CBool(window.Field("Multinetwork")))
            End Using
        Finally
            ' Sending errors to /dev/null silences the complaint when the address is already gone.
            MainWindow.Shell("ip addr del 198.51.100.2/24 dev qnx-pc 2>/dev/null")
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndCompany()
        Using window As New MainWindow()
            window.Click(window.Form.MSAbout)
            window.WaitFor(Function() Application.OpenForms.OfType(Of About)().Any(), "the About window")
            Dim about As About = window.Ui(Function() Application.OpenForms.OfType(Of About)().First())
            Assert.Equal({"QuadeNix", "Version 1.0.0.0", "Contoso Labs"}, window.Ui(Function() {about.lbProductName.Text, about.lbVersion.Text, about.lbCompanyName.Text}))
            window.Click(about.btnOK)
            window.WaitFor(Function() Not Application.OpenForms.OfType(Of About)().Any(), "the About window to close")
        End Using
    End Sub

End Class
