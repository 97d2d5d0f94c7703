Imports System.Reflection
Imports System.Threading
Imports System.Diagnostics

' The program binds fixed ports, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows the real Main form on one thread that pumps messages for every test, as the program's
''' one UI thread does (Mono posts every BackgroundWorker completion to the first such thread),
''' and lets a test act on it as a user would.
''' </summary>
Public NotInheritable Class MainWindow
    Implements IDisposable

    Private Shared ReadOnly Host As Control = StartUiThread()
    Public Form As Main
    Private ReadOnly Shown As New ManualResetEventSlim()

    Private Shared Function StartUiThread() As Control
        Dim made As Control = Nothing
        Dim ready As New ManualResetEventSlim()
        Dim pump As New Thread(Sub()
                                   made = New Control()
                                   made.CreateControl()
                                   ready.Set()
                                   Application.Run()
                               End Sub)
        pump.SetApartmentState(ApartmentState.STA)
        pump.IsBackground = True
        pump.Start()
        ready.Wait()
        Return made
    End Function

    ''' <summary>Shows the form made by the given call; untilShown False leaves Main_Load's message open.</summary>
    Public Sub New(Optional ByVal create As Func(Of Main) = Nothing, Optional ByVal untilShown As Boolean = True)
        Dim created As New ManualResetEventSlim()
        Host.BeginInvoke(New Action(Sub()
                                        Form = If(create Is Nothing, New Main(), create())
                                        AddHandler Form.Shown, Sub() Shown.Set()
                                        created.Set()
                                        Form.Show()
                                    End Sub))
        Assert.True(created.Wait(20000), "the form was not created")
        If untilShown Then WaitShown()
    End Sub

    Public Sub WaitShown()
        Assert.True(Shown.Wait(20000), "the form was not shown")
    End Sub

    Public Function Ui(Of T)(ByVal read As Func(Of T)) As T
        Return CType(Form.Invoke(read), T)
    End Function

    Public Sub Ui(ByVal act As Action)
        Form.Invoke(act)
    End Sub

    ''' <summary>Clicks a button or menu as the user does, without waiting for what it starts.</summary>
    Public Sub Click(ByVal target As Object)
        Form.BeginInvoke(New Action(Sub() CallByName(target, "PerformClick", CallType.Method)))
    End Sub

    ''' <summary>Waits until the condition, read on the form's thread, holds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String, Optional ByVal seconds As Integer = 30)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until Ui(condition)
            Assert.True(Date.Now < limit, "timed out waiting for " & what)
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Waits for a message box, closes it and returns its title.</summary>
    Public Shared Function CloseMessage(Optional ByVal seconds As Integer = 30) As String
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do
            For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                If open.GetType().Name.Contains("MessageBox") AndAlso open.IsHandleCreated Then
                    Dim title As String = CStr(open.Invoke(Function() open.Text))
                    open.Invoke(Sub() open.Close())
                    Return title
                End If
            Next
            Assert.True(Date.Now < limit, "no message box came")
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>Reads a field of the form that the program keeps to itself.</summary>
    Public Function Field(ByVal name As String) As Object
        Return GetType(Main).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static).GetValue(Form)
    End Function

    ''' <summary>Raises an event of a control as the user's action does (OnClick, OnKeyUp, ...).</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        Ui(Sub() target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args}))
    End Sub

    ''' <summary>Types a text into a box: the text, then the key-up of its last key.</summary>
    Public Sub Type(ByVal box As MaskedTextBox, ByVal text As String)
        Ui(Sub() box.Text = text)
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Runs a shell command in the computer's namespace, as root.</summary>
    Public Shared Sub Shell(ByVal command As String)
        Using run As Process = Process.Start(New ProcessStartInfo("/bin/sh", "-c """ & command & """") With {.UseShellExecute = False})
            run.WaitForExit()
        End Using
    End Sub

    ''' <summary>What the device stand-in has printed so far.</summary>
    Public Shared Function DeviceLog() As String
        Using reader As New IO.StreamReader(New IO.FileStream(Environment.GetEnvironmentVariable("ELRINIX_DEVICE_LOG"), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            Return reader.ReadToEnd()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A connected device gets its earlier remote address back, for the next test.
        If CBool(Field("Connected")) AndAlso Ui(Function() Form.btnDisconnect.Enabled) Then
            Click(Form.btnDisconnect)
            WaitFor(Function() Form.btnConnect.Enabled, "the disconnect", 60)
        End If
        Ui(Sub() Form.Close())
        ' The UDP client is shared by every Main; the next form binds its port again.
        Dim client As Object = Field("client")
        If client IsNot Nothing Then DirectCast(client, Net.Sockets.UdpClient).Close()
    End Sub
End Class
