' Builds receipt-print payloads: two functions turn an order's item list into one string of
' fixed-width text columns mixed with brace tokens such as {FONT2} and {ENTER}, one builds a table
' of placeholder keys that all start as {EMPTY}, and one builds a raw byte sequence carrying QR
' data. The two list functions differ only in the line width used when maxTextPerLine gives none.
' Each item's name is cut into chunks that fit the name column, and options follow each item. No
' state is shared between calls, since each function builds and returns a new value.
Imports System.Text

Partial Public Class TemplateClass


    ''' <summary>
    ''' The name column is MaxWordCount - 12 wide because 3 characters go to quantity and 9 to
    ''' price; with the width 40 that gives 28 + 3 + 9 = 40. On any exception the text built so far
    ''' is returned, and if Items is Nothing that text is empty.
    ''' </summary>
    Function ProductListString40_C2(Items As List(Of JsonEntity.Items), fontScale As String, maxTextPerLine As String) As String
        Dim ItemData As String = String.Empty
        Dim CurStr As String = String.Empty

        Dim OneLineCmp As String = String.Empty
        Dim OneLine As String = String.Empty
        Dim TextCount As Integer = 0

        Dim MaxWordCount As Integer = 0
        ' 40 is passed as the fallback argument; if the resulting width were 12 or less, the name
        ' column would have no room.
        MaxWordCount = CommonUtil.NvlToInt32_C(maxTextPerLine, 40)

        Dim fontSet As String = "{FONT2}"

        ' Only "1", "2" and "3" select another font token; any other value, including Nothing,
        ' keeps {FONT2}. The token applies to item name lines only, while option lines always use
        ' {FONT1}.
        Select Case fontScale
            Case "1"
                fontSet = "{FONT6}"
            Case "2"
                fontSet = "{FONT1}"
            Case "3"
                fontSet = "{FONT10}"
            Case Else 'default
                fontSet = "{FONT2}"

        End Select


        Dim idx As Integer
        Try
            For idx = 0 To Items.Count - 1

                Dim item As JsonEntity.Items = Items(idx)

                ' Only the text before the first CRLF goes on the priced line; later
                ' CRLF-separated parts are printed below with no price.
                CurStr = Microsoft.VisualBasic.Trim(Split(item.name, vbCrLf)(0))
                TextCount = 0
                ' The chunk's length after RTrim is how far CurStr advances. For a 35-character
                ' name and a 28-wide column, the first line takes 28 characters and CurStr keeps
                ' the last 7 for the next line.
                OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                OneLineCmp = RTrim(OneLine)
                ' This guards Substring against an advance longer than the text that remains,
                ' which would throw; in that case the name is treated as used up.
                If CurStr.Length >= OneLineCmp.Length Then
                    CurStr = CurStr.Substring(OneLineCmp.Length)
                Else
                    CurStr = ""
                End If
                ' The priced line ends with {ENTER} and then {FONT1}, so the token stream drops
                ' back to {FONT1} after each item's first line.
                ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(Mid_C(item.quantity, 1, 3), 3, " ", System.Windows.Forms.HorizontalAlignment.Right) & CommonUtil.MaskStyle_C(Mid_C(item.price, 1, 9), 9, " ", System.Windows.Forms.HorizontalAlignment.Right) & "{ENTER}" & "{FONT1}"
                ' Continuation lines carry no quantity or price, and each one switches to fontSet
                ' and then back to {FONT1}.
                While CurStr.Length > 0

                    ' TextCount is not reset between the first name part and the later CRLF parts,
                    ' so together they get at most 10 continuation lines; any text past that is
                    ' dropped.
                    If TextCount = 10 Then
                        Exit While
                    End If
                    OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                    OneLineCmp = RTrim(OneLine)
                    If CurStr.Length >= OneLineCmp.Length Then
                        CurStr = CurStr.Substring(OneLineCmp.Length)
                    Else
                        CurStr = ""
                    End If
                    ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{FONT1}" & "{ENTER}"
                    TextCount = TextCount + 1
                End While

                ' Each later CRLF part is trimmed and wrapped on its own, so a blank part adds no
                ' line.
                If Split(item.name, vbCrLf).Length > 1 Then
                    For j As Integer = 1 To Split(item.name, vbCrLf).Length - 1
                        CurStr = Microsoft.VisualBasic.Trim(Split(item.name, vbCrLf)(j))

                        While CurStr.Length > 0

                            If TextCount = 10 Then
                                Exit While
                            End If
                            OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                            OneLineCmp = RTrim(OneLine)
                            If CurStr.Length >= OneLineCmp.Length Then
                                CurStr = CurStr.Substring(OneLineCmp.Length)
                            Else
                                CurStr = ""
                            End If
                            ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{FONT1}" & "{ENTER}"
                            TextCount = TextCount + 1
                        End While
                    Next
                End If

                ' A Nothing itemOptions throws here; the catch then returns the text built up to
                ' this item.
                For Each itemOption As JsonEntity.ItemOptions In item.itemOptions
                    CurStr = "+ " & Microsoft.VisualBasic.Trim(itemOption.optionName)
                    TextCount = 0
                    OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                    OneLineCmp = RTrim(OneLine)
                    If CurStr.Length >= OneLineCmp.Length Then
                        CurStr = CurStr.Substring(OneLineCmp.Length)
                    Else
                        CurStr = ""
                    End If
                    ' Option lines add "+ " before the name and use the same 3-wide quantity and
                    ' 9-wide price columns as items, always in {FONT1}.
                    ItemData = ItemData & "{FONT1}" & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(Mid_C(itemOption.optionQuantity, 1, 3), 3, " ", System.Windows.Forms.HorizontalAlignment.Right) & CommonUtil.MaskStyle_C(Mid_C(itemOption.optionPrice, 1, 9), 9, " ", System.Windows.Forms.HorizontalAlignment.Right) & "{ENTER}"
                    ' The condition uses Trim, so a remainder made only of spaces ends the loop.
                    ' TextCount was reset for this option, so each option gets its own limit of
                    ' 10.
                    While Microsoft.VisualBasic.Trim(CurStr).Length > 0

                        If TextCount = 10 Then
                            Exit While
                        End If
                        ' Two spaces are added before each continuation chunk of an option, and
                        ' they count toward the column width. With 28 columns, each continuation
                        ' line therefore holds at most 26 characters of the option name.
                        CurStr = "  " & CurStr
                        OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                        OneLineCmp = RTrim(OneLine)
                        If CurStr.Length >= OneLineCmp.Length Then
                            CurStr = CurStr.Substring(OneLineCmp.Length)
                        Else
                            CurStr = ""
                        End If
                        ItemData = ItemData & "{FONT1}" & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{ENTER}"
                        TextCount = TextCount + 1
                    End While

                Next

                ' A blank {ENTER} separates items but is not added after the last one, so the
                ' caller controls what follows the list.
                If idx < Items.Count - 1 Then
                    ItemData = ItemData & "{ENTER}"
                End If
            Next
        Catch ex As Exception
            ' The error is logged and then swallowed. The caller gets a possibly truncated string
            ' with no signal that anything failed.
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try
        Return ItemData

    End Function

    ''' <summary>
    ''' This has the same layout, wrapping and limits as ProductListString40_C2. Only the fallback
    ''' width differs, giving a 30-wide name column when the width is 42.
    ''' </summary>
    Function ProductListString42_C2(Items As List(Of JsonEntity.Items), fontScale As String, maxTextPerLine As String) As String
        Dim ItemData As String = String.Empty
        Dim CurStr As String = String.Empty

        Dim OneLineCmp As String = String.Empty
        Dim OneLine As String = String.Empty
        Dim TextCount As Integer = 0

        Dim MaxWordCount As Integer = 0
        ' 42 is passed as the fallback here, so 42 - 12 = 30 characters go to the name column.
        MaxWordCount = CommonUtil.NvlToInt32_C(maxTextPerLine, 42)

        Dim fontSet As String = "{FONT2}"

        Select Case fontScale
            Case "1"
                fontSet = "{FONT6}"
            Case "2"
                fontSet = "{FONT1}"
            Case "3"
                fontSet = "{FONT10}"
            Case Else 'default
                fontSet = "{FONT2}"

        End Select


        Dim idx As Integer
        Try
            For idx = 0 To Items.Count - 1

                Dim item As JsonEntity.Items = Items(idx)

                CurStr = Microsoft.VisualBasic.Trim(Split(item.name, vbCrLf)(0))
                TextCount = 0
                OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                OneLineCmp = RTrim(OneLine)
                If CurStr.Length >= OneLineCmp.Length Then
                    CurStr = CurStr.Substring(OneLineCmp.Length)
                Else
                    CurStr = ""
                End If
                ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(Mid_C(item.quantity, 1, 3), 3, " ", System.Windows.Forms.HorizontalAlignment.Right) & CommonUtil.MaskStyle_C(Mid_C(item.price, 1, 9), 9, " ", System.Windows.Forms.HorizontalAlignment.Right) & "{ENTER}" & "{FONT1}"
                While CurStr.Length > 0

                    If TextCount = 10 Then
                        Exit While
                    End If
                    OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                    OneLineCmp = RTrim(OneLine)
                    If CurStr.Length >= OneLineCmp.Length Then
                        CurStr = CurStr.Substring(OneLineCmp.Length)
                    Else
                        CurStr = ""
                    End If
                    ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{FONT1}" & "{ENTER}"
                    TextCount = TextCount + 1
                End While

                If Split(item.name, vbCrLf).Length > 1 Then
                    For j As Integer = 1 To Split(item.name, vbCrLf).Length - 1
                        CurStr = Microsoft.VisualBasic.Trim(Split(item.name, vbCrLf)(j))

                        While CurStr.Length > 0

                            If TextCount = 10 Then
                                Exit While
                            End If
                            OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                            OneLineCmp = RTrim(OneLine)
                            If CurStr.Length >= OneLineCmp.Length Then
                                CurStr = CurStr.Substring(OneLineCmp.Length)
                            Else
                                CurStr = ""
                            End If
                            ItemData = ItemData & fontSet & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{FONT1}" & "{ENTER}"
                            TextCount = TextCount + 1
                        End While
                    Next
                End If

                For Each itemOption As JsonEntity.ItemOptions In item.itemOptions
                    CurStr = "+ " & Microsoft.VisualBasic.Trim(itemOption.optionName)
                    TextCount = 0
                    OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                    OneLineCmp = RTrim(OneLine)
                    If CurStr.Length >= OneLineCmp.Length Then
                        CurStr = CurStr.Substring(OneLineCmp.Length)
                    Else
                        CurStr = ""
                    End If
                    ItemData = ItemData & "{FONT1}" & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(Mid_C(itemOption.optionQuantity, 1, 3), 3, " ", System.Windows.Forms.HorizontalAlignment.Right) & CommonUtil.MaskStyle_C(Mid_C(itemOption.optionPrice, 1, 9), 9, " ", System.Windows.Forms.HorizontalAlignment.Right) & "{ENTER}"
                    While Microsoft.VisualBasic.Trim(CurStr).Length > 0

                        If TextCount = 10 Then
                            Exit While
                        End If
                        CurStr = "  " & CurStr
                        OneLine = CommonUtil.MaskStyle_C(Mid_C(CurStr, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left)
                        OneLineCmp = RTrim(OneLine)
                        If CurStr.Length >= OneLineCmp.Length Then
                            CurStr = CurStr.Substring(OneLineCmp.Length)
                        Else
                            CurStr = ""
                        End If
                        ItemData = ItemData & "{FONT1}" & CommonUtil.MaskStyle_C(Mid_C(OneLine, 1, MaxWordCount - 12), (MaxWordCount - 12), " ", System.Windows.Forms.HorizontalAlignment.Left) & "{ENTER}"
                        TextCount = TextCount + 1
                    End While

                Next

                If idx < Items.Count - 1 Then
                    ItemData = ItemData & "{ENTER}"
                End If
            Next
        Catch ex As Exception
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try
        Return ItemData

    End Function


    ''' <summary>
    ''' Each call returns a new Hashtable, so callers can overwrite values without affecting one
    ''' another. Hashtable.Add throws on a duplicate key, so any new placeholder needs a key that is
    ''' not already in the list.
    ''' </summary>
    Function HtableList_C() As Hashtable
        Dim oHtable As New Hashtable
        ' Every key starts mapped to the {EMPTY} token rather than to Nothing or an empty string.
        oHtable.Add("{FONTCHECK}", "{EMPTY}")
        oHtable.Add("{LOGOTEXT}", "{EMPTY}")
        oHtable.Add("{주문번호}", "{EMPTY}")
        oHtable.Add("{노트}", "{EMPTY}")
        oHtable.Add("{주류노트}", "{EMPTY}")
        oHtable.Add("{상품리스트헤더}", "{EMPTY}")
        oHtable.Add("{상품리스트}", "{EMPTY}")
        oHtable.Add("{주문금액}", "{EMPTY}")
        oHtable.Add("{할인금액}", "{EMPTY}")
        oHtable.Add("{쿠팡캐시}", "{EMPTY}")
        oHtable.Add("{배달비}", "{EMPTY}")
        oHtable.Add("{가격정보}", "{EMPTY}")
        oHtable.Add("{결제금액}", "{EMPTY}")
        oHtable.Add("{결제금액매장}", "{EMPTY}")
        oHtable.Add("{풋터}", "{EMPTY}")
        oHtable.Add("{풋터매장}", "{EMPTY}")
        oHtable.Add("{CS정보}", "{EMPTY}")

        oHtable.Add("{고객용}", "{EMPTY}")
        oHtable.Add("{매장용}", "{EMPTY}")
        oHtable.Add("{테스트}", "{EMPTY}")

        oHtable.Add("{발행일시}", "{EMPTY}")

        oHtable.Add("{LOGO고객용}", "{EMPTY}")
        oHtable.Add("{LOGO매장용}", "{EMPTY}")
        oHtable.Add("{LOGO테스트}", "{EMPTY}")

        Return oHtable
    End Function

    ''' <summary>
    ''' This returns raw bytes, not brace tokens. The data block is wrapped between fixed byte
    ''' sequences, and the result is built in order in a List(Of Byte).
    ''' </summary>
    Public Shared Function GenerateQRCommand(ByVal qrData As String) As Byte()

        Dim qrCommandList As New List(Of Byte)
        Dim ch() As Byte
        ' With ISO-8859-1 each character becomes exactly one byte, so ch.Length equals the string
        ' length. Characters outside that set do not add extra bytes.
        ch = Encoding.GetEncoding("ISO-8859-1").GetBytes(qrData)
        Dim pL, pH As Byte
        ' The length field counts the data bytes plus 3, the three bytes that follow pL and pH in
        ' the sequence with the data.
        Dim QRLength As Integer = ch.Length + 3
        ' The length is split low byte first; for 100 data bytes QRLength is 103, so pL = &H67 and
        ' pH = &H0. Above 65535 the bits past 16 are lost.
        pL = CType(QRLength And &HFF, Byte)
        pH = CType((QRLength >> 8) And &HFF, Byte)
        qrCommandList.AddRange(New Byte() {&H1B, &H40})
        qrCommandList.AddRange(New Byte() {&H1D, &H28, &H6B, &H4, &H0, &H31, &H41, &H32, &H0})
        'QR크기
        qrCommandList.AddRange(New Byte() {&H1D, &H28, &H6B, &H3, &H0, &H31, &H43, &H6})
        'LEVEL
        qrCommandList.AddRange(New Byte() {&H1D, &H28, &H6B, &H3, &H0, &H31, &H45, &H30})
        qrCommandList.AddRange(New Byte() {&H1B, &H61, &H1})
        ' The only variable parts of the output are pL and pH here and the data bytes that follow.
        ' Every other sequence in the list is fixed.
        qrCommandList.AddRange(New Byte() {&H1D, &H28, &H6B, pL, pH, &H31, &H50, &H30})
        ' The data bytes must come directly after the sequence holding pL and pH, because the
        ' length in that sequence counts them.
        qrCommandList.AddRange(ch)
        qrCommandList.AddRange(New Byte() {&H1D, &H28, &H6B, &H3, &H0, &H31, &H51, &H30})
        qrCommandList.AddRange(New Byte() {&H1B, &H61, &H0})
        ' ToArray copies the bytes into a new array, so the caller owns the returned buffer.
        Return qrCommandList.ToArray()

    End Function

End Class
