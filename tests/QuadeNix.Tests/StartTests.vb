Imports System.Reflection

Public Class StartTests

    <Fact>
    Public Sub StartShowsTheSetupPageWithOneAdapter()
        ' The start as the program makes it: My.MyApplication creates the main form.
        Dim application As Object = Activator.CreateInstance(GetType(Main).Assembly.GetType("QuadeNix.My.MyApplication"), True)
        Using window As New MainWindow(Function()
                                           ' Invoked through reflection because OnCreateMainForm
                                           ' is not public; it assigns MainForm, so it must run
                                           ' before the next line reads that property.
                                           application.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(application, Nothing)
                                           ' The cast fails if the program's main form is not a
                                           ' Main.
                                           Return CType(application.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).GetValue(application), Main)
                                       End Function)
            ' Exactly one entry is expected in the adapter list at start.
            Assert.Equal(1, window.Ui(Function() window.Form.lbNetworkAdapter.Items.Count))
            ' At start only the setup group is shown; both network groups stay hidden.
            Assert.True(window.Ui(Function() window.Form.gbARVIGOSetup.Visible))
            Assert.False(window.Ui(Function() window.Form.gbNetworkSetup.Visible))
            Assert.False(window.Ui(Function() window.Form.gbNetworkAdapter.Visible))
        End Using
    End Sub

End Class
