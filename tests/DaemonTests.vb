Imports System.Text.RegularExpressions

''' <summary>
''' Putting this class in the "daemon" collection shares the one DaemonFixture, so the daemon starts
''' once for all of these tests, and xUnit runs them one after another rather than in parallel with
''' TrayTests.
''' </summary>
<Collection("daemon")>
Public Class DaemonTests
    Private ReadOnly daemon As DaemonFixture
    ''' <summary>
    ''' Code page 949 matches the ks_c_5601-1987 encoding that PrintBill_C writes, so Hangul on the
    ''' paper file decodes back to the same text; the status log is read with it too.
    ''' </summary>
    Private Shared ReadOnly Ks As Encoding = Encoding.GetEncoding(949)
    ''' <summary>
    ''' These are the characters {CUTTING} becomes (29|86|1), so counting them counts the paper
    ''' cuts.
    ''' </summary>
    Private Shared ReadOnly Cut As String = ChrW(29) & "V" & ChrW(1)

    Public Sub New(ByVal fixture As DaemonFixture)
        daemon = fixture
    End Sub

    ''' <summary>
    ''' The reply is captured through a local because VB does not allow a ByRef parameter inside a
    ''' lambda; Printed notes paper.bin's length, runs the send, waits until the file stops growing,
    ''' and only the bytes added meanwhile are decoded.
    ''' </summary>
    Private Function PrintToPaper(ByVal request As String, ByRef reply As JObject) As String
        Dim answer As JObject = Nothing
        Dim bytes As Byte() = daemon.Printed(Path.Combine(daemon.StubDir, "paper.bin"), Sub() answer = daemon.Send(request))
        reply = answer
        Return Ks.GetString(bytes)
    End Function

    <Fact>
    Public Sub Start_TakesNextFreePortAndAnswersBadRequests()
        ' The fixture holds 12110 while the daemon starts, so the daemon must record the next
        ' port, 12111.
        Assert.Equal(12111, daemon.Port)
        ' A client that leaves in the middle of a request holds up nobody after it.
        Using client As New Net.Sockets.TcpClient("127.0.0.1", daemon.Port)
            ' Eight bytes of an unfinished request with no {EOF}, then the client leaves; the
            ' sends below must still get answers.
            client.GetStream().Write(Encoding.UTF8.GetBytes("{""type"":"), 0, 8)
        End Using
        ' An unknown type answers ERROR with code 300 and names the type in brackets, while text
        ' that is not JSON answers code 100.
        Dim unknown As JObject = daemon.Send("{""type"":""HELLO""}")
        Assert.Equal("ERROR", unknown("type").ToString())
        Assert.Equal("300", unknown("payload")("code").ToString())
        Assert.Contains("[HELLO]", unknown("payload")("message").ToString())
        Assert.Equal("100", daemon.Send("not json")("payload")("code").ToString())
    End Sub

    <Theory>
    <InlineData("POS80", 42)>
    <InlineData("POS58", 32)>
    Public Sub PrintOrder_PutsCustomerAndStoreFormsOnPaper(ByVal printerType As String, ByVal rule As Integer)
        Dim reply As JObject = Nothing
        Dim paper As String = PrintToPaper(daemon.Order(daemon.SerialPort, printerType, "ORDER"), reply)
        Assert.Equal("PRINT_RESPONSE", reply("type").ToString())
        Assert.Equal("정상적으로 출력되었습니다.", reply("payload")("content")("message").ToString())
        ' The customer form must come before the store form; the order number, item, option, total
        ' and thanks are looked for only between the two markers.
        Dim customer As Integer = paper.IndexOf("[고객용]")
        Dim store As Integer = paper.IndexOf("[매장용]")
        Assert.True(customer >= 0 AndAlso store > customer, paper)
        For Each text As String In {"A123", "불고기 덮밥", "+ 곱빼기", "23,000", "감사합니다"}
            Assert.Contains(text, paper.Substring(customer, store - customer))
        Next
        Assert.Contains("매장 보관용", paper.Substring(store))
        ' Each form ends with one cut, so two forms give exactly two.
        Assert.Equal(2, Regex.Matches(paper, Regex.Escape(Cut)).Count)
        ' The lookarounds make this match a run of exactly rule dashes, 42 for POS80 and 32 for
        ' POS58, not part of a longer run.
        Assert.Matches("(?<!-)-{" & rule & "}(?!-)", paper)
    End Sub

    <Fact>
    Public Sub PrintOrder_SendsTheQrCommandByteForByte()
        Dim request As JObject = JObject.Parse(daemon.Order(daemon.SerialPort, "POS80", "ORDER"))
        ' At 150 characters the QR data alone pushes the command's length byte past 127, a value
        ' that would not pass through code page 949 unchanged.
        Dim url As String = "https://example.com/" & New String("q"c, 130)
        request("payload")("orderItems")(0)("csInfoWithQrCode") = url & vbCr & "문의 1600-0000"
        Dim reply As JObject = Nothing
        ' ISO-8859-1 maps each byte to one character, so the QR command's bytes can be compared
        ' exactly.
        Dim paper As String = Encoding.GetEncoding("ISO-8859-1").GetString(daemon.Printed(Path.Combine(daemon.StubDir, "paper.bin"), Sub() reply = daemon.Send(request.ToString())))
        Assert.Equal("PRINT_RESPONSE", reply("type").ToString())
        Assert.Contains(Encoding.GetEncoding("ISO-8859-1").GetString(TemplateClass.GenerateQRCommand(url)), paper)
    End Sub

    <Fact>
    Public Sub PrintFontCheck_PutsFontPrefixesOnPaper()
        Dim reply As JObject = Nothing
        Dim paper As String = PrintToPaper(daemon.Order(daemon.SerialPort, "POS80", "FONTCHECK"), reply)
        Assert.Equal("PRINT_RESPONSE", reply("type").ToString())
        ' {FONT4} is 29|33|56, which reads as GS ! 8 in front of the row text.
        Assert.Contains(ChrW(29) & "!8폰트4 fennelio eats", paper)
        ' {FONTD} is 27|33|32, ESC ! and a space, and the row ends with the line feed of {ENTER}.
        Assert.Contains(ChrW(27) & "! DoubleW fennelio eat" & ChrW(10), paper)
        Assert.EndsWith(Cut, paper)
    End Sub

    <Fact>
    Public Sub PrintOtherType_PutsTestFormOnPaper()
        Dim reply As JObject = Nothing
        Dim paper As String = PrintToPaper(daemon.Order(daemon.SerialPort, "POS80", "TEST"), reply)
        Assert.Equal("PRINT_RESPONSE", reply("type").ToString())
        ' The TEST receipt type prints the test form with the order number and without the
        ' customer form.
        Assert.Contains("[테스트]", paper)
        Assert.Contains("A123", paper)
        Assert.DoesNotContain("[고객용]", paper)
    End Sub

    <Fact>
    Public Sub PrintMistakes_AnswerCode100AndPrintNothing()
        ' Two faulty orders, one with no items and one naming a port under StubDir that the test
        ' never creates; each must answer ERROR 100 and add no bytes to the paper.
        Dim noItems As JObject = JObject.Parse(daemon.Order(daemon.SerialPort, "POS80", "ORDER"))
        noItems("payload")("orderItems") = New JArray()
        Dim noPort As String = daemon.Order(Path.Combine(daemon.StubDir, "ttyS9"), "POS80", "ORDER")
        For Each request As String In {noItems.ToString(), noPort}
            Dim reply As JObject = Nothing
            Assert.Equal("", PrintToPaper(request, reply))
            Assert.Equal("ERROR", reply("type").ToString())
            Assert.Equal("100", reply("payload")("code").ToString())
        Next
    End Sub

    <Fact>
    Public Sub Info_ListsSerialPortsAndInstalledPrinters()
        ' Serial ports and installed printers come back together in the one comList.
        Dim reply As JObject = daemon.Send("{""type"":""INFO_REQUEST""}")
        Assert.Equal("INFO_RESPONSE", reply("type").ToString())
        Dim comList As List(Of String) = reply("payload")("content")("comList").ToObject(Of List(Of String))()
        Assert.Contains(daemon.SerialPort, comList)
        Assert.Contains(Path.Combine(daemon.StubDir, "ttyS1"), comList)
        Assert.Contains("ReceiptPrinter", comList)
    End Sub

    <Fact>
    Public Sub Detect_ListsTheAnsweringPortAtEveryRate()
        Dim reply As JObject = daemon.Send("{""type"":""DETECT_LIST_REQUEST""}")
        Assert.Equal("DETECT_LIST_RESPONSE", reply("type").ToString())
        ' Every entry must be ttyS0 reporting POS80, so ttyS1 must not appear, and the sequence
        ' check fixes five rates in ascending order.
        Dim found As JArray = reply("payload")("content")("detectList")
        Assert.All(found, Sub(entry)
                              Assert.Equal(daemon.SerialPort, entry("com").ToString())
                              Assert.Equal("POS80", entry("info").ToString())
                          End Sub)
        Assert.Equal({"9600", "19200", "38400", "57600", "115200"}, found.Select(Function(entry) entry("baudRate").ToString()))
    End Sub

    <Fact>
    Public Sub PrintThroughDriver_HandsBothFormsToThePrinter()
        Dim reply As JObject = Nothing
        Dim bytes As Byte() = daemon.Printed(Path.Combine(daemon.StubDir, "spool", "ReceiptPrinter.prn"),
                                             Sub() reply = daemon.Send(daemon.Order("ReceiptPrinter", "POS80", "ORDER")))
        Assert.Equal("PRINT_RESPONSE", reply("type").ToString())
        ' The spooled document is expected to be UTF-8 text, not code page 949 as on the serial
        ' port.
        Dim document As String = Encoding.UTF8.GetString(bytes)
        Assert.True(document.IndexOf("[고객용]") >= 0 AndAlso document.IndexOf("[매장용]") > document.IndexOf("[고객용]"), document)
        Assert.Contains("불고기 덮밥", document)

        ' A printer that cannot take the document is no success.
        Dim spool As String = Path.Combine(daemon.StubDir, "spool", "ReceiptPrinter.prn")
        ' A directory under the spool file's name makes writing the document fail, which must
        ' answer code 100; the finally block restores the file for later tests.
        File.Move(spool, spool & ".kept")
        Directory.CreateDirectory(spool)
        Try
            Assert.Equal("100", daemon.Send(daemon.Order("ReceiptPrinter", "POS80", "ORDER"))("payload")("code").ToString())
        Finally
            Directory.Delete(spool)
            File.Move(spool & ".kept", spool)
        End Try
    End Sub

    <Fact>
    Public Sub StatusLog_WritesBothCopies()
        ' A unique type makes the daemon log an error naming it; today's log must hold it in both
        ' the build output folder and the per-user CP_PRINT_LOG folder.
        Dim marker As String = "LOG" & Guid.NewGuid().ToString("N")
        daemon.Send("{""type"":""" & marker & """}")
        Dim name As String = "PrintDaemonStatus" & DateTime.Now.ToString("yyyyMMdd") & ".txt"
        For Each folder As String In {Path.Combine(daemon.Root, "src/bin/Debug/net48/Log"),
                                      Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CP_PRINT_LOG/Log")}
            Assert.Contains(marker, File.ReadAllText(Path.Combine(folder, name), Ks))
        Next
    End Sub
End Class
