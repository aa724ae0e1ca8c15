' Runs a hidden tray-resident form that hosts a local TCP print service and answers JSON requests
' from other programs on the same machine. On load it picks the first free port from 12110 upward,
' writes it to the registry value PrintSocketPort, and starts a background listener thread; a
' timer starts a new listener on a higher port whenever that thread has ended. The listener serves
' one client at a time, splits the incoming UTF-8 text into requests ending in {EOF}, and passes
' each to ProcessRun. ProcessRun dispatches by request type to printing, port listing or printer
' detection, and its JSON reply is sent back on the same connection. Status text is marshalled
' onto the UI thread, and the process only really ends through the tray Exit item.
Imports System.Net.Sockets
Imports System.Net
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class fMain_C

    ''' <summary>
    ''' Bound and listened on by the listener thread, but closed by CloseServer on the UI thread,
    ''' which is what makes a blocked Accept return with an error.
    ''' </summary>
    Public listener As Socket
    ''' <summary>
    ''' The client socket currently being served; each Accept replaces it, so only one client is
    ''' ever handled at a time.
    ''' </summary>
    Public handler As Socket
    ''' <summary>
    ''' Set by InitForm's port scan and raised by one each time timerThreadRun_Tick starts a new
    ''' listener.
    ''' </summary>
    Public iSocketPort As Integer
    Private listenerThread As Thread
    ''' <summary>
    ''' Decoded text received but not yet consumed as a complete request; it is cleared at each new
    ''' connection, so text left over from an earlier client is dropped.
    ''' </summary>
    Public Shared data As String = String.Empty

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LogUtil.WriteStatusLog_C("[POS PrintDaemon] main: start")
        InitForm()
    End Sub


    ''' <summary>
    ''' Hides the form again after it is first shown, so the daemon lives only as a tray icon.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Hide()
        cTray.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = False
        Me.Opacity = 0
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling every close keeps the process and its listener alive; the window is only
        ' hidden, and a real shutdown goes through cExit_Click.
        e.Cancel = True
        Me.Hide()
        cTray.Visible = True
        Me.Visible = False
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub cTray_DoubleClick(sender As Object, e As EventArgs) Handles cTray.DoubleClick
        cOpen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Restores the window from the tray.
    ''' </summary>
    Private Sub cOpen_Click(sender As Object, e As EventArgs) Handles cOpen.Click
        Me.Show()
        cTray.Visible = True
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
        Me.Opacity = 100
    End Sub

    Private Sub cExit_Click(sender As Object, e As EventArgs) Handles cExit.Click
        ' Closing the sockets first makes a blocked Accept or Receive on the listener thread fail,
        ' so the listening loop ends through its exception handler.
        Call CloseServer()
        cTray.Visible = False
        ' The form is disposed before Application.Exit, so the FormClosing handler's cancel cannot
        ' keep the application open.
        Me.Dispose()
        Application.Exit()
    End Sub

    Private Sub InitForm()
        Me.Hide()
        cTray.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = False
        Me.Opacity = 0
        ' Writing -1 first means a client reading the registry sees no usable port until
        ' StartListening has bound and writes the real one.
        RegistryUtil.SetValue_C("PrintSocketPort", "-1", False, RegistryValueKind.String)
        iSocketPort = 12110
        ' Tries ports 12110 through 12210. For example, if 12110 and 12111 are taken, the loop
        ' stops at 12112. If all 101 ports are taken, iSocketPort ends at 12211 without that port
        ' being checked.
        For i As Integer = 0 To 100
            If (IsTcpPortAvailable(iSocketPort)) Then
                Exit For
            End If
            iSocketPort = iSocketPort + 1
        Next
        ' Accept and Receive block, so listening runs on its own thread and leaves the UI thread
        ' free.
        listenerThread = New Thread(New ThreadStart(AddressOf Me.StartListening))
        listenerThread.Start()
        ' From here the timer restarts the listener whenever its thread is no longer alive.
        timerThreadRun.Enabled = True
    End Sub

    ''' <summary>
    ''' Treats a port as busy if it is the local port of any active TCP connection, in any state, or
    ''' of any listener on any address. The check is only a snapshot, so another process can still
    ''' take the port before Bind, in which case Bind throws and the timer moves on to the next
    ''' port.
    ''' </summary>
    Public Function IsTcpPortAvailable(ByVal tcpPort As Integer) As Boolean

        Dim IpGp As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        Dim nCons As TcpConnectionInformation() = IpGp.GetActiveTcpConnections()
        Dim nListen As IPEndPoint() = IpGp.GetActiveTcpListeners()
        'CHECK FOR PORT USED TO CONNECTIONS
        For Each coni As TcpConnectionInformation In nCons
            If (coni.LocalEndPoint.Port = tcpPort) Then
                Return False
            End If
        Next
        'CHECK FOR PORTS USED BY LISTENER
        For Each nPL As IPEndPoint In nListen
            If (nPL.Port = tcpPort) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub CloseServer()
        ' Errors are only logged, so the exit path always continues to shut down.
        Try
            If handler IsNot Nothing Then
                handler.Close()
            End If

            If listener IsNot Nothing Then
                listener.Close()
            End If
        Catch ex As Exception
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' These delegates let setTextToControl and resetControl call themselves again on the control's
    ''' own thread.
    ''' </summary>
    Delegate Sub setText(ByVal ctr As Control, ByVal text As String)
    Delegate Sub resetCtrl(ByVal ctr As Control)
    Public Sub StartListening()
        Try
            Dim bytes As Byte()
            ' Establish the local endpoint for the socket. Dns.GetHostName
            ' returns the name of the host running the application.
            Dim ipHostInfo As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
            ' Binding to the loopback address means only processes on this machine can connect.
            Dim ipAddress As IPAddress = IPAddress.Parse("127.0.0.1")
            Dim localEndPoint As New IPEndPoint(ipAddress, iSocketPort)
            ' Create a TCP/IP socket.
            listener = New Socket(ipAddress.AddressFamily, SocketType.Stream, ProtocolType.Tcp)

            Dim p_msg As String = String.Empty
            ' Bind the socket to the local endpoint and listen for incoming connections.
            listener.Bind(localEndPoint)
            ' Up to 100 pending connections can queue while the single current client is served.
            listener.Listen(100)

            ' The port is published only after Bind and Listen have succeeded, so a registry value
            ' other than -1 names a port that is actually listening.
            RegistryUtil.SetValue_C("PrintSocketPort", iSocketPort.ToString(), False, RegistryValueKind.String)
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] sockerServer: start")
            ' Start listening for connections.
            While True
                ' Program is suspended while waiting for an incoming connection.
                setTextToControl(Me.rtbMsg, "Waiting for a connection...")
                ' Blocks until a client connects; any other client waits in the backlog until this
                ' connection ends.
                handler = listener.Accept()
                LogUtil.WriteStatusLog_C("[POS PrintDaemon] connection")
                data = String.Empty
                p_msg = String.Empty
                Dim readByte As Integer
                ' One decoder per connection keeps a character split between two chunks whole.
                Dim decoder As Decoder = Encoding.UTF8.GetDecoder()
                ' An incoming connection needs to be processed.

                While True
                    Try
                        ' A VB array bound is its upper index, so this buffer holds
                        ' ReceiveBufferSize + 1 bytes; Receive reports how many of them were
                        ' filled.
                        bytes = New Byte(handler.ReceiveBufferSize) {}
                        readByte = handler.Receive(bytes)
                        ' The decoder turns only complete characters into chars and keeps trailing
                        ' partial bytes for the next chunk. For example, a three-byte Hangul
                        ' character split 2 + 1 yields nothing for the first two bytes and the
                        ' whole character on the next read.
                        Dim chars As Char() = New Char(decoder.GetCharCount(bytes, 0, readByte) - 1) {}
                        decoder.GetChars(bytes, 0, readByte, chars, 0)
                        data += New String(chars)
                        ' A zero-byte read means the client closed the connection; an unfinished
                        ' request is dropped.
                        If readByte = 0 Then
                            Exit While
                        End If
                        ' Each request ends with {EOF}, and several requests can follow on one
                        ' connection, even in one chunk. The reply is sent without any terminator.
                        While data.IndexOf("{EOF}") > -1
                            ' Cuts one request including its marker. For example, data
                            ' "A{EOF}B{EOF}C" gives request "A{EOF}" and leaves "B{EOF}C"; the
                            ' next pass takes "B{EOF}", and "C" waits for more bytes.
                            Dim request As String = data.Substring(0, data.IndexOf("{EOF}") + 5)
                            data = data.Substring(request.Length)
                            ' ProcessRun strips the marker and always returns a JSON string, so
                            ' every complete request gets a reply.
                            p_msg = ProcessRun(request)
                            ' Clearing first leaves only the latest request shown in the message
                            ' box.
                            resetControl(Me.rtbMsg)
                            setTextToControl(Me.rtbMsg, String.Format("Text received : {0}", request))
                            Dim msg As Byte() = Encoding.UTF8.GetBytes(p_msg)
                            handler.Send(msg)
                        End While
                    Catch ex As Exception
                        ' Any error, including a socket fault, abandons this connection and moves
                        ' on to Accept the next client.
                        LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
                        Exit While
                    End Try
                End While

                ' Reached after both a clean close by the client and an error.
                handler.Shutdown(SocketShutdown.Both)
                handler.Close()
                LogUtil.WriteStatusLog_C("[POS PrintDaemon] end")

            End While

        Catch ex As Exception
            ' Failures outside the per-connection loop, such as Bind, Listen or an Accept
            ' interrupted by CloseServer, end this thread; the timer then starts a new one on the
            ' next port.
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
            listenerThread.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' When called from the listener thread, Invoke runs this method again on the UI thread and
    ''' waits, so the listener pauses until the text is appended. Only RichTextBox controls are
    ''' accepted; any other control fails the cast.
    ''' </summary>
    Public Sub setTextToControl(ByVal ctrl As Control, ByVal text As String)
        If (ctrl.InvokeRequired()) Then
            Dim callback As New setText(AddressOf setTextToControl)
            ctrl.Invoke(callback, New Object() {ctrl, text})
        Else
            CType(ctrl, RichTextBox).AppendText(text + vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Clears the RichTextBox, re-invoking itself on the UI thread in the same way as
    ''' setTextToControl.
    ''' </summary>
    Public Sub resetControl(ByVal ctrl As Control)
        If (ctrl.InvokeRequired()) Then
            Dim callback As New resetCtrl(AddressOf resetControl)
            ctrl.Invoke(callback, New Object() {ctrl})
        Else
            CType(ctrl, RichTextBox).Text = String.Empty
        End If
    End Sub


    Private Function ProcessRun(ByVal data As String) As String
        Dim strResult As String = String.Empty
        Dim jsonObj As JsonEntity.PrintBillData
        Try
            ' Every {EOF} is removed, not only the trailing one, before the text is parsed as
            ' JSON.
            If data.IndexOf("{EOF}") > -1 Then
                data = data.Replace("{EOF}", "")
            End If
            ' Malformed JSON, or a body that yields no object, ends up in the Catch below and gets
            ' a code 100 reply.
            jsonObj = JsonConvert.DeserializeObject(Of JsonEntity.PrintBillData)(data)

            LogUtil.WriteStatusLog_C("[POS PrintDaemon] " + CommonUtil.Nvl_C(jsonObj.type) + vbNewLine + data)

            ' Reply codes: 100 for a failed print or any exception while handling the request, 200
            ' for a failed port listing or detection, and 300 for an unknown type, which is echoed
            ' back.
            Select Case CommonUtil.Nvl_C(jsonObj.type)
                Case "PRINT_REQUEST"
                    ' The reply reports only whether printRun succeeded; success carries a fixed
                    ' message.
                    If printRun(jsonObj.payload) Then
                        strResult = GetSuccessJson("정상적으로 출력되었습니다.")
                    Else
                        strResult = GetErrorJson("100", "정상적으로 출력되지 않았습니다.")
                    End If
                Case "INFO_REQUEST"
                    strResult = ComInfoList()
                Case "DETECT_LIST_REQUEST"
                    strResult = DetectList()
                Case Else
                    ' The unrecognised type is echoed back in brackets so the caller can see what
                    ' was rejected.
                    strResult = GetErrorJson("300", "정상적인 요청이 아닙니다." & vbNewLine & "[" & CommonUtil.Nvl_C(jsonObj.type) & "]")
            End Select

        Catch ex As Exception
            strResult = GetErrorJson("100", "정상적으로 출력되지 않았습니다." & vbNewLine & "로그를 확인하세요.")
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Sets only the nested message; the rest of the reply's shape comes from PrintSuccessResult as
    ''' it is constructed.
    ''' </summary>
    Private Function GetSuccessJson(ByVal msg As String) As String
        Dim jsonObj As JsonEntity.PrintSuccessResult = New JsonEntity.PrintSuccessResult
        jsonObj.payload.content.message = msg
        Return JsonConvert.SerializeObject(jsonObj)
    End Function

    ''' <summary>
    ''' Builds the error reply carrying the given numeric code as a string.
    ''' </summary>
    Private Function GetErrorJson(ByVal code As String, ByVal msg As String) As String
        Dim jsonObj As JsonEntity.ErrorResult = New JsonEntity.ErrorResult
        jsonObj.payload.code = code
        jsonObj.payload.message = msg
        Return JsonConvert.SerializeObject(jsonObj)
    End Function


    ''' <summary>
    ''' Builds the receipt text first and prints only if that succeeded. POS58 forms are built 32
    ''' columns wide, and every other printer type 40. ORDER builds two forms (variants 1 and 2),
    ''' FONTCHECK builds variant 3 and any other receipt type variant 0, always from the first order
    ''' item only.
    ''' </summary>
    Private Function printRun(ByVal payload As JsonEntity.PayLoad) As Boolean
        Dim result As Boolean = True
        Dim baudRate As Integer
        Dim portName As String
        Dim lineCount As Integer

        lineCount = 40
        portName = String.Empty
        baudRate = -1

        Dim result_A As String = String.Empty
        Dim result_B As String = String.Empty

        Try

            Select Case payload.printerType
                Case "POS80"
                    lineCount = 40
                Case "POS58"
                    lineCount = 32
                Case Else
                    lineCount = 40
            End Select

            ' Implicit VB conversion turns the returned value into the Integer baud rate; a value
            ' that is not numeric throws here and counts as a failed form build.
            portName = CommonUtil.Nvl_C(payload.comPort)
            baudRate = CommonUtil.Nvl_C(payload.baudRate)


            Dim templateClass As TemplateClass = New TemplateClass
            ' 기존 폼 
            Select Case payload.receiptType
                Case "ORDER"
                    result_A = templateClass.BillFormCreate_C(lineCount, 1, payload.orderItems(0), CommonUtil.Nvl_C(payload.fontScale, "1"), CommonUtil.Nvl_C(payload.maxTextPerLine, "42"))
                    result_B = templateClass.BillFormCreate_C(lineCount, 2, payload.orderItems(0), CommonUtil.Nvl_C(payload.fontScale, "1"), CommonUtil.Nvl_C(payload.maxTextPerLine, "42"))
                Case "FONTCHECK"
                    result_A = templateClass.BillFormCreate_C(lineCount, 3, payload.orderItems(0), CommonUtil.Nvl_C(payload.fontScale, "1"), CommonUtil.Nvl_C(payload.maxTextPerLine, "42"))
                Case Else
                    result_A = templateClass.BillFormCreate_C(lineCount, 0, payload.orderItems(0), CommonUtil.Nvl_C(payload.fontScale, "1"), CommonUtil.Nvl_C(payload.maxTextPerLine, "42"))
            End Select

        Catch ex As Exception
            result = False
            Call GetErrorJson("101", "영수증 폼 생성 오류.")
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try

        If result = True Then

            ' POS58 prints with the same 32-column width used to build the forms and pauses 2.5
            ' seconds between the two prints; other printers pause 1 second.
            If CommonUtil.Nvl_C(payload.printerType).Equals("POS58") Then
                ' Only this first print decides the return value; the outcome of the second call
                ' is not checked.
                result = BillPrintRun(portName, baudRate, result_A, lineCount)
                CommonUtil.Delay_C(2500)
                BillPrintRun(portName, baudRate, result_B, lineCount)
            Else
                ' Other printers print with maxTextPerLine converted to Integer rather than the 40
                ' used to build the forms. A non-numeric value throws here outside the Try, and
                ' ProcessRun then answers with code 100.
                lineCount = CommonUtil.Nvl_C(payload.maxTextPerLine, "42")
                result = BillPrintRun(portName, baudRate, result_A, lineCount)
                CommonUtil.Delay_C(1000)
                BillPrintRun(portName, baudRate, result_B, lineCount)
            End If

        End If

        Return result
    End Function

    ''' <summary>
    ''' A portName equal to the name of an installed Windows printer is printed through that driver.
    ''' Any other name, such as a COM port, is opened as a serial port at baudRate, and the method
    ''' returns False when that port does not open.
    ''' </summary>
    Private Function BillPrintRun(ByVal portName As String, ByVal baudRate As Integer, ByVal template As String, ByVal lineCount As Integer) As Boolean

        Dim IsUsb As Boolean = False
        For Each Printer In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If Printer = portName Then
                IsUsb = True
                Exit For
            End If
        Next

        Dim billPrinter = New PrintUtil
        billPrinter.LineCount_C = lineCount
        billPrinter.PrintCommandInit_C()

        If IsUsb = False Then
            If billPrinter.ComOpen_C(portName, baudRate) Then
                If billPrinter.IsOpen Then
                    billPrinter.PrintBill_C(template)
                    billPrinter.ComClose_C()
                    Return True
                End If
            End If
        Else
            Return billPrinter.PrintDriveBill_C(portName, template)
        End If

        Return False
    End Function


    ''' <summary>
    ''' Lists serial port names from HKLM\HARDWARE\DEVICEMAP\SERIALCOMM, followed by the names of
    ''' installed printers, in one comList; any failure gives a code 200 reply.
    ''' </summary>
    Private Function ComInfoList() As String
        Dim result As String = String.Empty
        Dim jsonObj As JsonEntity.InfoSuccessResult
        Try

            jsonObj = New JsonEntity.InfoSuccessResult
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE")
            Dim keyCom As Microsoft.Win32.RegistryKey = key.OpenSubKey("DEVICEMAP\SERIALCOMM")
            Dim comList As List(Of String) = New List(Of String)

            ' If the serial-port key is missing or empty, the list holds only printer names.
            If keyCom IsNot Nothing AndAlso keyCom.ValueCount > 0 Then
                For i As Integer = 0 To keyCom.ValueCount - 1
                    comList.Add(keyCom.GetValue(keyCom.GetValueNames(i)).ToString())
                Next
            End If
            If keyCom IsNot Nothing Then keyCom.Close()
            key.Close()

            '인식된 프린터 정보 취득
            For Each printer In PrinterSettings.InstalledPrinters
                comList.Add(printer)
            Next

            jsonObj.payload.content.comList = comList
            result = JsonConvert.SerializeObject(jsonObj)

        Catch ex As Exception
            result = GetErrorJson("200", "프린트 정보요청에 실패했습니다.")
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Probes every serial port at each of five baud rates, adding an entry for each combination
    ''' where the printer reports ready. For example, two ports give ten open attempts, and one port
    ''' can appear several times if it answers at several rates.
    ''' </summary>
    Private Function DetectList() As String
        Dim result As String = String.Empty
        Dim jsonObj As JsonEntity.DetectListResponse_Payload_Content_Detect
        Dim jsonParentObj As JsonEntity.DetectListSuccessResult
        Try
            Dim printer As PrintUtil = New PrintUtil

            jsonParentObj = New JsonEntity.DetectListSuccessResult
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE")
            Dim keyComm As Microsoft.Win32.RegistryKey = key.OpenSubKey("DEVICEMAP\SERIALCOMM")
            Dim comList As List(Of String) = New List(Of String)
            Dim bpsList As List(Of String) = New List(Of String)

            If keyComm IsNot Nothing AndAlso keyComm.ValueCount > 0 Then
                For i As Integer = 0 To keyComm.ValueCount - 1
                    comList.Add(keyComm.GetValue(keyComm.GetValueNames(i)).ToString())
                Next
            End If
            If keyComm IsNot Nothing Then keyComm.Close()
            key.Close()

            bpsList.Add("9600")
            bpsList.Add("19200")
            bpsList.Add("38400")
            bpsList.Add("57600")
            bpsList.Add("115200")

            If comList IsNot Nothing AndAlso comList.Count > 0 Then
                For j As Integer = 0 To comList.Count - 1
                    For k As Integer = 0 To bpsList.Count - 1
                        Try
                            ' The return value of ComOpen_C is not used; IsOpen decides whether
                            ' the port is probed.
                            printer.ComOpen_C(comList(j), bpsList(k))
                            printer.PrintCommandInit_C()

                            If printer.IsOpen Then
                                printer.PrinterCheck_C()
                                If printer.IsPrinterReady Then
                                    jsonObj = New JsonEntity.DetectListResponse_Payload_Content_Detect
                                    jsonObj.com = comList(j)
                                    jsonObj.baudRate = bpsList(k)
                                    jsonObj.info = printer.PrintPaperType
                                    jsonParentObj.payload.content.detectList.Add(jsonObj)
                                End If

                            End If
                        Catch ex As Exception
                            ' A failed probe is only logged, so scanning continues with the next
                            ' rate or port.
                            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
                        Finally
                            ' The port is closed after every attempt, so the next rate opens it
                            ' fresh.
                            printer.ComClose_C()
                        End Try
                    Next
                Next
            End If

            result = JsonConvert.SerializeObject(jsonParentObj)

        Catch ex As Exception
            result = GetErrorJson("200", "프린트 정보요청에 실패했습니다.")
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Each restart moves to the next port without checking that it is free. Until the new thread
    ''' binds, the registry still holds the previous port.
    ''' </summary>
    Private Sub timerThreadRun_Tick(sender As Object, e As EventArgs) Handles timerThreadRun.Tick
        While Not listenerThread.IsAlive
            listenerThread = New Thread(New ThreadStart(AddressOf Me.StartListening))
            iSocketPort = iSocketPort + 1
            listenerThread.Start()
        End While

    End Sub


End Class
