Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the daemon once for the "daemon" collection with the README's start command
''' (stubs/start.sh, which also brings up the stand-ins), while this fixture holds port 12110,
''' and reads the port the daemon records in the registry.
''' </summary>
Public Class DaemonFixture
    Implements IDisposable

    Public ReadOnly Root As String
    Public ReadOnly StubDir As String = If(Environment.GetEnvironmentVariable("PRINTDAEMON_STUBS"), "/tmp/printdaemon")
    Public ReadOnly Port As Integer = -1
    Private ReadOnly blocker As New TcpListener(IPAddress.Loopback, 12110)
    Private ReadOnly daemon As Process

    Public Sub New()
        Root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Root, "stubs/start.sh"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        Loop
        blocker.Start()
        daemon = Process.Start(New ProcessStartInfo("bash", Path.Combine(Root, "stubs/start.sh")) With {.UseShellExecute = False})
        Dim deadline As DateTime = DateTime.Now.AddSeconds(90)
        Do Until Listening()
            If daemon.HasExited OrElse DateTime.Now > deadline Then Throw New InvalidOperationException("The daemon did not start listening.")
            Thread.Sleep(250)
            ' Read only: a key this process created itself is not read again from Mono's files.
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo")
                If key IsNot Nothing Then Port = CommonUtil.NvlToInt32_C(key.GetValue("PrintSocketPort"), -1)
            End Using
        Loop
    End Sub

    ' A port left in the registry by an earlier run counts only once a listener other than the
    ' fixture's own holds it.
    Private Function Listening() As Boolean
        If Port = 12110 Then Return False
        Try
            Using client As New TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function Send(ByVal port As Integer, ByVal request As String) As JObject
        Using client As New TcpClient("127.0.0.1", port), reply As New MemoryStream
            client.ReceiveTimeout = 60000
            Dim stream As NetworkStream = client.GetStream()
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(request & "{EOF}")
            stream.Write(bytes, 0, bytes.Length)
            Dim buffer(65535) As Byte
            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                If count = 0 Then Return Nothing
                reply.Write(buffer, 0, count)
                Try
                    Return JObject.Parse(Encoding.UTF8.GetString(reply.ToArray()))
                Catch ex As Newtonsoft.Json.JsonReaderException
                End Try
            Loop
        End Using
    End Function

    Public Function Send(ByVal request As String) As JObject
        Return Send(Port, request)
    End Function

    ''' <summary>
    ''' The sample order, with comPort and the other payload fields given.
    ''' </summary>
    Public Function Order(ByVal comPort As String, ByVal printerType As String, ByVal receiptType As String) As String
        Dim request As JObject = JObject.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "order.json")))
        request("payload")("comPort") = comPort
        request("payload")("printerType") = printerType
        request("payload")("receiptType") = receiptType
        Return request.ToString()
    End Function

    Public ReadOnly Property SerialPort As String
        Get
            Return Path.Combine(StubDir, "ttyS0")
        End Get
    End Property

    ''' <summary>
    ''' Runs request and returns the bytes that reached file meanwhile, once the file stops growing.
    ''' </summary>
    Public Function Printed(ByVal file As String, ByVal request As Action) As Byte()
        Dim start As Long = Length(file)
        request()
        Dim last As Long = -1
        Do Until Length(file) = last
            last = Length(file)
            Thread.Sleep(500)
        Loop
        Return IO.File.ReadAllBytes(file).Skip(CInt(start)).ToArray()
    End Function

    Private Shared Function Length(ByVal file As String) As Long
        Return If(IO.File.Exists(file), New FileInfo(file).Length, 0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not daemon.HasExited Then daemon.Kill()
        blocker.Stop()
    End Sub
End Class

<CollectionDefinition("daemon")>
Public Class DaemonCollection
    Implements ICollectionFixture(Of DaemonFixture)
End Class
