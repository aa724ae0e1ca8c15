' Builds receipt printer text by filling a token template with order data. BillFormCreate_C picks
' one of four template strings by form number, then walks the key list from HtableList_C. It swaps
' each key found in the template for the text that ReceiptCodeValue42_C returns.
' ReceiptCodeValue32_C maps one token to padded, fixed-width text taken from a
' JsonEntity.OrderItem, with font tokens chosen from fontScale. Tokens that are not replaced stay
' in the returned string.
Option Strict Off

Partial Public Class TemplateClass
    ''' <summary>
    ''' Each template is a sequence of brace tokens. Layout tokens such as {ENTER}, {LEFT} and
    ''' {CUTTING} stay as written. Tokens that appear among the HtableList_C keys are replaced with
    ''' generated text.
    ''' </summary>
    Public BillFormTest_C As String = "{INIT}{ENTER}{LEFT}{LOGO테스트}{FONT1}{FONT1}{LINE1}{ENTER}{LEFT}{주문번호}{ENTER}{FONT1}{ENTER}{노트}{주류노트}{LEFT}{LINE1}{ENTER}{상품리스트헤더}{ENTER}{LINE1}{ENTER}{상품리스트}{LINE1}{ENTER}{결제금액매장}{ENTER}{FONT1}{LINE1}{ENTER}{풋터매장}{ENTER}{LEFT}{ENTER}{ENTER}{ENTER}{ENTER}{CUTTING}"
    Public BillForm01_C As String = "{INIT}{FONT1}{LOGO고객용}{FONT1}{LINE1}{ENTER}{LEFT}{주문번호}{ENTER}{ENTER}{노트}{주류노트}{LEFT}{LINE1}{ENTER}{상품리스트헤더}{ENTER}{LINE1}{ENTER}{상품리스트}{LINE1}{ENTER}{가격정보}{LINE1}{ENTER}{결제금액}{ENTER}{FONT1}{LINE1}{ENTER}{풋터}{CENTER}{CS정보}{ENTER}{LEFT}{ENTER}{ENTER}{ENTER}{ENTER}{CUTTING}"
    Public BillForm02_C As String = "{INIT}{FONT1}{LOGO매장용}{FONT1}{LINE1}{ENTER}{LEFT}{주문번호}{ENTER}{ENTER}{노트}{주류노트}{LEFT}{LINE1}{ENTER}{상품리스트헤더}{ENTER}{LINE1}{ENTER}{상품리스트}{LINE1}{ENTER}{결제금액매장}{ENTER}{FONT1}{LINE1}{ENTER}{풋터매장}{ENTER}{LEFT}{ENTER}{ENTER}{ENTER}{ENTER}{CUTTING}"
    ''' <summary>
    ''' This form holds only layout tokens around {FONTCHECK}, so it carries no order data.
    ''' </summary>
    Public BillForm03_C As String = "{INIT}{LEFT}{FONTCHECK}{LEFT}{ENTER}{ENTER}{ENTER}{ENTER}{CUTTING}"

    ''' <summary>
    ''' Returns the chosen template after substitution, with line feeds removed. fontScale,
    ''' maxTextPerLine and FormNo are handed to ReceiptCodeValue42_C for each key that is present.
    ''' </summary>
    Public Function BillFormCreate_C(PrintLineType As Integer, FormNo As Integer, orderItems As JsonEntity.OrderItem, fontScale As String, maxTextPerLine As String) As String
        Dim BillForm As String = String.Empty
        ' Any FormNo outside 0 to 3, including negative numbers, falls back to the form 1
        ' template.
        Select Case FormNo
            Case 0
                BillForm = BillFormTest_C
            Case 1
                BillForm = BillForm01_C
            Case 2
                BillForm = BillForm02_C
            Case 3
                BillForm = BillForm03_C
            Case Else
                BillForm = BillForm01_C
        End Select

        Try
            Dim reQuery As String = String.Empty
            For Each item As DictionaryEntry In HtableList_C()
                ' Braces and parentheses in the key are escaped so the regex matches them
                ' literally. The regex ignores case and only tests whether the key is present. The
                ' replacement below uses String.Replace, which matches the key exactly as written
                ' and replaces every occurrence.
                reQuery = item.Key.ToString.Replace("{", "\{").Replace("}", "\}").Replace("(", "\(").Replace(")", "\)")
                Dim rQuery As New System.Text.RegularExpressions.Regex(reQuery, (System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled))

                If rQuery.Matches(BillForm).Count > 0 Then
                    ' Keys are handled in the order the list returns them. Text inserted for an
                    ' earlier key is part of BillForm when later keys are searched.
                    BillForm = BillForm.Replace(item.Key.ToString, ReceiptCodeValue42_C(item.Key.ToString, orderItems, fontScale, maxTextPerLine, FormNo))
                End If
            Next

            ' Bare LF characters are stripped, so line breaks in the output come from {ENTER}
            ' tokens. CR characters are left in place.
            BillForm = Replace(BillForm, vbLf, "")

            Return BillForm
        Catch ex As Exception
            ' The full exception text is logged before the exception is passed on to the caller.
            WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Maps one token to its printable text. A code that matches no case returns "{EMPTY}". Most
    ''' fixed-width pieces add up to 32 columns, for example 10 plus 22 or 8 plus 24.
    ''' </summary>
    Public Function ReceiptCodeValue32_C(code As String, orderItems As JsonEntity.OrderItem, fontScale As String) As String
        Dim result As String = "{EMPTY}"
        Dim fontSetting As String = "{FONT1}"
        Dim i As Integer
        Dim NoteLine As String = String.Empty
        Dim NoteTemp As String = String.Empty

        Select Case code
            Case "{LOGOTEXT}"
                result = "{FONT9}" + MaskStyle_C(Mid_C("fennelio eats", 1, 16), 16, " ", HorizontalAlignment.Left)
            Case "{주문번호}"
                ' Only the first 6 characters of abbrOrderId are used, centred in a 6-column
                ' field.
                result = "{FONT5}" + MaskStyle_C(Mid_C(orderItems.abbrOrderId, 1, 6), 6, " ", HorizontalAlignment.Center)
            Case "{도착지연}"
                ' A fixed delay notice is centred over 32 columns, followed by tpt in a larger
                ' font token.
                result = "{FONT1}" + MaskStyle_C("배달파트너 도착 지연", 32, " ", HorizontalAlignment.Center) +
                         "{FONT5}" + MaskStyle_C(Mid_C(orderItems.tpt, 1, 32), 16, " ", HorizontalAlignment.Center)
            Case "{노트}"
                ' fontScale "1", "2" and "3" select {FONT1}, {FONTD} and {FONTH}. Any other value,
                ' including empty, selects {FONT2}.
                Select Case fontScale
                    Case "1"
                        fontSetting = "{FONT1}"
                    Case "2"
                        fontSetting = "{FONTD}"
                    Case "3"
                        fontSetting = "{FONTH}"
                    Case Else
                        fontSetting = "{FONT2}"
                End Select
                result = fontSetting

                NoteTemp = String.Empty
                NoteLine = String.Empty

                Dim sTempNote As String = Trim(orderItems.note)

                i = 0
                Try
                    ' Splits the trimmed note into at most 10 centred lines of up to 32
                    ' characters. Each line ends with {ENTER}.
                    Do While sTempNote.Length > 0
                        If i = 10 Then
                            Exit Do
                        End If

                        NoteTemp = MaskStyle_C(Mid_C(sTempNote, 1, 32), 32, " ", HorizontalAlignment.Center)
                        NoteLine = RTrim(NoteTemp)

                        ' The consumed length is the padded line minus its trailing blanks. For
                        ' example, if NoteLine is 32 long and 70 characters remain, 38 remain for
                        ' the next pass. If NoteLine is longer than what remains, the rest is
                        ' dropped.
                        If sTempNote.Length >= NoteLine.Length Then
                            sTempNote = sTempNote.Substring(NoteLine.Length)
                        Else
                            sTempNote = ""
                        End If

                        result += MaskStyle_C(Mid_C(NoteTemp, 1, 32), 32, " ", HorizontalAlignment.Center) & "{ENTER}"
                        i += 1
                    Loop
                Catch ex As Exception
                End Try
                ' The font is reset to {FONT1} even when the note is empty, so the result is then
                ' just the font token plus {FONT1}.
                result += "{FONT1}"
            Case "{상품리스트헤더}"
                result = "메뉴                수량  금액"
            Case "{상품리스트}"
                result = ProductListString_C(32, orderItems.items, fontScale, "40")
            Case "{주문금액}"
                ' Takes the first price item whose name equals the label exactly. It prints the
                ' name left-aligned in 10 columns and the price right-aligned in 22.
                For Each item As JsonEntity.PriceItems In orderItems.priceItems
                    If item.name.Equals("주문금액") Then
                        result = MaskStyle_C(Mid_C(item.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(item.price, 1, 22), 22, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next

                ' {ENTER} is added only when an item was found. Otherwise the token resolves to
                ' "{EMPTY}".
                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{할인금액}"
                For Each item As JsonEntity.PriceItems In orderItems.priceItems
                    If item.name.Equals("할인금액") Then
                        result = MaskStyle_C(Mid_C(item.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(item.price, 1, 22), 22, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next

                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{쿠팡캐시}"
                For Each item As JsonEntity.PriceItems In orderItems.priceItems
                    If item.name.Equals("쿠팡캐시") Then
                        result = MaskStyle_C(Mid_C(item.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(item.price, 1, 22), 22, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next

                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{배달비}"
                For Each item As JsonEntity.PriceItems In orderItems.priceItems
                    If item.name.Equals("배달비") Then
                        result = MaskStyle_C(Mid_C(item.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(item.price, 1, 22), 22, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next

                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{결제금액}"
                ' Only fontScale "2" gives {FONT1}. Every other value gives {FONT2}.
                Select Case fontScale
                    Case "1"
                        fontSetting = "{FONT2}"
                    Case "2"
                        fontSetting = "{FONT1}"
                    Case "3"
                        fontSetting = "{FONT2}"
                    Case Else
                        fontSetting = "{FONT2}"
                End Select
                ' The customer total name fills 8 columns left-aligned and its price 24 columns
                ' right-aligned, 32 in all.
                result = fontSetting & MaskStyle_C(Mid_C(orderItems.totalAmount.customer.name, 1, 8), 8, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(orderItems.totalAmount.customer.price, 1, 24), 24, " ", HorizontalAlignment.Right)
            Case "{결제금액매장}"
                Select Case fontScale
                    Case "1"
                        fontSetting = "{FONT2}"
                    Case "2"
                        fontSetting = "{FONT1}"
                    Case "3"
                        fontSetting = "{FONT2}"
                    Case Else
                        fontSetting = "{FONT2}"
                End Select
                result = fontSetting & MaskStyle_C(Mid_C(orderItems.totalAmount.store.name, 1, 8), 8, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(orderItems.totalAmount.store.price, 1, 24), 24, " ", HorizontalAlignment.Right)
            Case "{풋터}"
                ' Lines are appended to the starting "{EMPTY}", so a non-empty footer still begins
                ' with that token. With no footer lines the result stays "{EMPTY}" and gets no
                ' extra {ENTER}.
                For Each item As String In orderItems.footerInfo.customer
                    result += MaskStyle_C(Mid_C(item, 1, 32), 32, " ", HorizontalAlignment.Left) & "{ENTER}"
                Next

                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{풋터매장}"
                For Each item As String In orderItems.footerInfo.store
                    result += MaskStyle_C(Mid_C(item, 1, 32), 32, " ", HorizontalAlignment.Left) & "{ENTER}"
                Next

                If Not result.Equals("{EMPTY}") Then
                    result += "{ENTER}"
                End If
            Case "{CS정보}"
                ' With no QR text, the plain csInfo is centred in {FONT2} and the font is reset
                ' afterwards. The output still begins with "{EMPTY}".
                If Nvl_C(orderItems.csInfoWithQrCode, "") = "" Then
                    result = result & "{ENTER}" & "{FONT2}" & MaskStyle_C(Mid_C(orderItems.csInfo, 1, 32), 32, " ", HorizontalAlignment.Center) & "{ENTER}" & "{FONT1}"
                Else
                    ' The text is split on each CR LF pair.
                    Dim totalLine As Integer = Split(orderItems.csInfoWithQrCode, vbCrLf).Length
                    Dim intI As Integer = 0
                    For intI = 0 To totalLine - 1
                        If intI = 0 Then
                            ' Only the first line becomes the QR code; the command bytes are
                            ' decoded as ISO-8859-1, one character per byte, so they can be carried
                            ' inside the returned string.
                            result = result & "{ENTER}" & "{CENTER}" & System.Text.Encoding.GetEncoding("ISO-8859-1").GetString(GenerateQRCommand(Split(orderItems.csInfoWithQrCode, vbCrLf)(intI)))
                        Else
                            ' Lines after the first are printed as centred text. Text without any
                            ' CR LF pair yields a single element, so only the QR code is produced.
                            result = result & "{CENTER}" & Split(orderItems.csInfoWithQrCode, vbCrLf)(intI) & "{ENTER}"
                        End If
                    Next
                End If
            Case "{고객용}"
                ' The copy label is centred across the full 32 columns.
                result = MaskStyle_C(Mid_C("[고객용]", 1, 32), 32, " ", HorizontalAlignment.Center)
            Case "{매장용}"
                result = MaskStyle_C(Mid_C("[매장용]", 1, 32), 32, " ", HorizontalAlignment.Center)
            Case "{LOGO테스트}"
                ' The logo cases put 12 left-aligned columns in {FONT9} before an 8-column
                ' right-aligned label in {FONT1}.
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, 12), 12, " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[테스트]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            Case "{LOGO고객용}"
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, 12), 12, " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[고객용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            Case "{LOGO매장용}"
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, 12), 12, " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[매장용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            Case "{발행일시}"
                ' The issue time uses the local clock, formatted to the second, and is cut to 32
                ' columns.
                result = "{FONT1}" & MaskStyle_C(Mid_C("발행일시: " + Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), 1, 32), 32, " ", HorizontalAlignment.Left) & "{ENTER}"

        End Select


        Return result
    End Function

End Class
