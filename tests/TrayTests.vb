Imports System.Net.Sockets
Imports System.Windows.Forms

''' <summary>
''' The main form as the program makes it (New fMain_C, run by a message loop), driven through
''' the tray icon's menu.
''' </summary>
<Collection("daemon")>
Public Class TrayTests

    ''' <summary>
    ''' The form lives on loopThread, so the test reads and drives it only through Invoke.
    ''' </summary>
    Private form As fMain_C
    Private loopThread As Thread

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each gets its own form and STA message loop;
    ''' the constructor waits for Shown and then for the form's socket to answer.
    ''' </summary>
    Public Sub New(ByVal fixture As DaemonFixture)
        Dim shown As New ManualResetEvent(False)
        loopThread = New Thread(Sub()
                                    form = New fMain_C()
                                    AddHandler form.Shown, Sub() shown.Set()
                                    Application.Run(form)
                                End Sub)
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.Start()
        Assert.True(shown.WaitOne(30000))
        WaitUntil(Function() Answers())
    End Sub

    Private Function OnForm(Of T)(ByVal read As Func(Of T)) As T
        Return CType(form.Invoke(read), T)
    End Function

    Private Sub ClickMenu(ByVal name As String)
        form.Invoke(Sub() form.cTray.ContextMenuStrip.Items(name).PerformClick())
    End Sub

    ''' <summary>
    ''' TRAY is an unknown type, so code 300 proves a request went through; a SocketException means
    ''' nothing listens yet.
    ''' </summary>
    Private Function Answers() As Boolean
        Try
            Return DaemonFixture.Send(form.iSocketPort, "{""type"":""TRAY""}")("payload")("code").ToString() = "300"
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
        Do Until condition()
            Assert.True(DateTime.Now < deadline)
            Thread.Sleep(200)
        Loop
    End Sub

    <Fact>
    Public Sub Open_ShowsTheWindowWithTheDaemonMessages()
        ' The form runs hidden and appears only through the tray menu.
        Assert.False(OnForm(Function() form.Visible))
        ClickMenu("cOpen")
        Assert.True(OnForm(Function() form.Visible))
        WaitUntil(Function() OnForm(Function() form.rtbMsg.Text).Contains("Waiting for a connection..."))
        ' The constructor's TRAY request shows here as received, {EOF} terminator included.
        Assert.Contains("Text received : {""type"":""TRAY""}{EOF}", OnForm(Function() form.rtbMsg.Text))
        ' Exiting ends this test's message loop before the next test makes its own form.
        ClickMenu("cExit")
    End Sub

    <Fact>
    Public Sub Close_OnlyHidesTheWindow()
        ClickMenu("cOpen")
        ' Closing hides the form without disposing it, and its socket keeps answering.
        form.Invoke(Sub() form.Close())
        Assert.False(OnForm(Function() form.Visible))
        Assert.False(form.IsDisposed)
        Assert.True(Answers())
        ClickMenu("cExit")
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheSocketAndEndsTheMessageLoop()
        ClickMenu("cExit")
        ' Join returning means Application.Run has ended, and with the socket closed a send must
        ' fail to connect.
        Assert.True(loopThread.Join(20000))
        Assert.Throws(Of SocketException)(Sub() DaemonFixture.Send(form.iSocketPort, "{""type"":""TRAY""}"))
    End Sub
End Class
