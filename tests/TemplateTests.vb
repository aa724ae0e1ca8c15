Imports System.Windows.Forms

''' <summary>
''' Without a collection attribute these tests do not use the daemon and call the helpers and
''' templates directly.
''' </summary>
Public Class TemplateTests

    ''' <summary>
    ''' The first item of the sample request in order.json, deserialized as the templates receive
    ''' it.
    ''' </summary>
    Private Shared Function SampleOrder() As JsonEntity.OrderItem
        Dim request As JObject = JObject.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "order.json")))
        Return request("payload")("orderItems")(0).ToObject(Of JsonEntity.OrderItem)()
    End Function

    <Fact>
    Public Sub MaskStyle_PadsByDisplayColumnsWithHangulAsTwo()
        ' Hangul counts two columns: "주문" fills 4 of 6, leaving 2 spaces; "a가" fills 3 of 5, so
        ' two stars go left; "가" leaves 3, split 1 left and 2 right; "longer" is not cut to 3;
        ' Nothing pads to 3 spaces.
        Assert.Equal("주문  ", CommonUtil.MaskStyle_C("주문", 6, " ", HorizontalAlignment.Left))
        Assert.Equal("**a가", CommonUtil.MaskStyle_C("a가", 5, "*", HorizontalAlignment.Right))
        Assert.Equal(" 가  ", CommonUtil.MaskStyle_C("가", 5, " ", HorizontalAlignment.Center))
        Assert.Equal("longer", CommonUtil.MaskStyle_C("longer", 3, " ", HorizontalAlignment.Left))
        Assert.Equal("   ", CommonUtil.MaskStyle_C(Nothing, 3, " ", HorizontalAlignment.Left))
        ' MidW_C counts columns: a and 가 fill 3 of 4, and 나 would need 5.
        Assert.Equal("a가", ModUtil.MidW_C("a가나", 1, 4))
    End Sub

    <Fact>
    Public Sub SimpleTemplate_GeneratesEachTimeFromThePlaceholders()
        Dim template As New SimpleTemplate
        template.AppendTemplateFromString_C("No. {order_no}")
        template.Fetch_C("{order_no}", "A1")
        Assert.Equal("No. A1", template.Generate_C())
        ' A second Fetch_C replaces the first value, so the placeholder must still be in the
        ' template after a Generate_C.
        template.Fetch_C("{order_no}", "B2")
        Assert.Equal("No. B2", template.Generate_C())
    End Sub

    <Fact>
    Public Sub CsInfo_SplitsLinesOnCrLfAndCarriesTheQrCommandByteForByte()
        Dim order As JsonEntity.OrderItem = SampleOrder()
        Dim url As String = "https://example.com/" & New String("q"c, 130)
        order.csInfoWithQrCode = url & vbCrLf & "문의 1600-0000"
        Dim qr As String = Encoding.GetEncoding("ISO-8859-1").GetString(TemplateClass.GenerateQRCommand(url))
        Dim template As New TemplateClass
        ' Both the 40- and 32-column forms must put the whole QR command between {CENTER} markers
        ' and the line after the CR LF as its own line.
        For Each text As String In {template.ReceiptCodeValue40_C("{CS정보}", order, "1", "42"), template.ReceiptCodeValue32_C("{CS정보}", order, "1")}
            Assert.Contains("{CENTER}" & qr & "{CENTER}문의 1600-0000{ENTER}", text)
        Next
    End Sub

    <Fact>
    Public Sub Nvl_GivesTheDefaultForNothingEmptyOrNotANumber()
        ' Only Nothing and "" take the default; text that is not a whole number falls back only in
        ' NvlToInt32_C.
        Assert.Equal("42", CommonUtil.Nvl_C(Nothing, "42"))
        Assert.Equal("42", CommonUtil.Nvl_C("", "42"))
        Assert.Equal("", CommonUtil.Nvl_C(Nothing))
        Assert.Equal("32", CommonUtil.Nvl_C("32", "42"))
        Assert.Equal(40, CommonUtil.NvlToInt32_C("wide", 40))
        Assert.Equal(40, CommonUtil.NvlToInt32_C(Nothing, 40))
        Assert.Equal(46, CommonUtil.NvlToInt32_C("46", 40))
        Assert.Equal(ChrW(27) & "!" & ChrW(0), CommonUtil.DecToChar_C("27|33|0"))
    End Sub

    <Fact>
    Public Sub BillFormCreate_BuildsTheOrderCustomerAndStoreForms()
        Dim template As New TemplateClass
        ' A second argument of 1 builds the customer form and 2 the store form, each from a fresh
        ' copy of the order.
        Dim customer As String = template.BillFormCreate_C(40, 1, SampleOrder(), "1", "42")
        Dim store As String = template.BillFormCreate_C(40, 2, SampleOrder(), "1", "42")

        Assert.StartsWith("{INIT}{FONT1}{FONT9}fennelio eats    {FONT1}[고객용]{ENTER}", customer)
        Assert.StartsWith("{INIT}{FONT1}{FONT9}fennelio eats    {FONT1}[매장용]{ENTER}", store)
        ' "A123" centered in 21 columns: 17 columns of padding split as 8 left and 17 - 8 = 9
        ' right.
        Assert.Contains("{FONT5}" & Space(8) & "A123" & Space(9), customer)
        ' The request text is 18 columns, with 2 per Hangul character and 1 per space, so
        ' centering in 42 leaves 12 spaces on each side.
        Assert.Contains("{FONT6}" & Space(12) & "문 앞에 놓아주세요" & Space(12) & "{ENTER}{FONT1}", customer)
        ' 10 columns of name and 32 of price: a Hangul name of four characters fills eight.
        Assert.Contains("주문금액" & Space(2 + 26) & "20,000{ENTER}", customer)
        Assert.Contains("{FONT6}결제금액" & Space(2 + 26) & "23,000", customer)
        ' The store form shows the sales amount in place of the order amount and ends with four
        ' line feeds and a cut.
        Assert.Contains("{FONT6}매출금액" & Space(2 + 26) & "20,000", store)
        Assert.Contains("+ 곱빼기", customer)
        Assert.Contains("감사합니다", customer)
        Assert.Contains("고객센터 1600-0000", customer)
        Assert.DoesNotContain("주문금액", store)
        Assert.DoesNotContain("감사합니다", store)
        Assert.Contains("매장 보관용", store)
        Assert.EndsWith("{ENTER}{ENTER}{ENTER}{ENTER}{CUTTING}", store)
    End Sub
End Class
