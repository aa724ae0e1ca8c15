' Turns a list of order items into one printer-markup string for a product list, where {FONTn}
' tokens pick a font and {ENTER} ends a line. Two entry points pick a builder by line width (32,
' 40 or 42 characters). Each builder walks the items in order and writes a first row with a name
' chunk, quantity and price in fixed columns. It wraps the rest of the name into at most ten
' continuation rows, then does the same for each option, prefixed "+ ". Builders catch any
' exception, log it through WriteStatusLog_C and return the text built so far.
Imports Newtonsoft.Json

Partial Public Class TemplateClass

    '20180411 splitted from ModTemplateHelper
    Public Function ProductListString_C(PrintLineType As Integer, orderItems As List(Of JsonEntity.Items), fontScale As String, Optional maxTextPerLine As String = "40") As String
        ' Dispatch on the printer line width. Any value other than 32, 40 or 42 returns an empty
        ' string, not an error. maxTextPerLine goes only to the 40 and 42 builders, because the 32
        ' builder uses fixed columns.
        Select Case PrintLineType
            Case 32   '32 Receipt Format
                Return ProductListString32_C(orderItems, fontScale)
            Case 40  '40 autofit
                Return ProductListString40_C(orderItems, fontScale, maxTextPerLine)
            Case 42 '42 for XP580
                Return ProductListString42_C(orderItems, fontScale, maxTextPerLine)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Same dispatch as ProductListString_C, but it goes to the _C2 builders. In the 32 case that
    ''' builder also prints the lines after the first line break of an item name.
    ''' </summary>
    Public Function ProductListString_C2(PrintLineType As Integer, orderItems As List(Of JsonEntity.Items), fontScale As String, Optional maxTextPerLine As String = "40") As String
        Select Case PrintLineType
            Case 32   '32 Receipt Format
                Return ProductListString32_C2(orderItems, fontScale)
            Case 40  '40 autofit
                Return ProductListString40_C2(orderItems, fontScale, maxTextPerLine)
            Case 42 '42 for XP580
                Return ProductListString42_C2(orderItems, fontScale, maxTextPerLine)
            Case Else
                Return String.Empty
        End Select
    End Function

    '20180411 splitted from ModTemplateHelper
    Public Function ProductListString32_C(Items As List(Of JsonEntity.Items), fontScale As String) As String

        ' Output accumulates in result by string concatenation. itemName holds the part of the
        ' current name or option not yet printed.
        Dim result As String = String.Empty
        Dim itemName As String = String.Empty
        Dim itemNamePadded As String = String.Empty
        Dim itemUnpadded As String = String.Empty
        Dim printCount As Integer = 0
        ' Name column width. With the 2-character quantity column and the 8-character price column
        ' it fills the line: 22 + 2 + 8 = 32.
        Const padding As Integer = 22
        ' Cap on continuation rows for each name or option, and text past it is dropped without
        ' notice. For example, a 250-character name prints 22 characters on the first row plus 10
        ' × 22 = 242 in all, and the last 8 are lost.
        Const printline As Integer = 10
        Dim fontName As String = "{FONT2}"

        ' Maps the fontScale code to the font token used for item rows. An unknown or empty code
        ' falls back to {FONT2}, the same as "1". Option rows always use {FONT1}.
        Select Case fontScale
            Case "1"
                fontName = "{FONT2}"
            Case "2"
                fontName = "{FONT1}"
            Case "3"
                fontName = "{FONT10}"
            Case Else
                fontName = "{FONT2}"
        End Select

        Try
            For i As Integer = 0 To Items.Count - 1
                Dim Item = Items(i)
                ' Only the first segment after splitting the name on the line-break separator is
                ' used. Trim removes outer spaces so they don't take up column width.
                itemName = Trim(Item.name.Split("" & vbCrLf & "")(0))
                printCount = 0
                ' Take the first chunk of up to padding characters and pad it to the column. The
                ' length of the chunk after RTrim is the number of characters consumed, so the
                ' Substring below leaves only the rest of the name for continuation rows.
                itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                itemUnpadded = RTrim(itemNamePadded)
                ' Example: a 30-character name gives a 22-character chunk and an 8-character
                ' remainder for one continuation row. If the chunk ends in spaces, RTrim shortens
                ' it, and those spaces stay at the start of the remainder.
                If itemName.Length >= itemUnpadded.Length Then
                    itemName = itemName.Substring(itemUnpadded.Length)
                Else
                    itemName = ""
                End If
                ' First row: font token, name column, quantity right-aligned in 2 and price
                ' right-aligned in 8, then a line break and a switch back to {FONT1}. Mid_C is
                ' asked for only 2 and 8 characters of quantity and price.
                result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(Item.quantity, 1, 2), 2, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(Item.price, 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}{FONT1}"
                ' Continuation rows repeat the chunk-and-consume step until the name is used up or
                ' printline rows have been written. These rows have no quantity or price columns.
                Do Until itemName.Length <= 0
                    If printCount = printline Then Exit Do
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + "{FONT1}" & "{ENTER}"
                    printCount = printCount + 1
                Loop

                ' Options follow their item. Each option gets a "+ " marker, its own quantity and
                ' price, and a fresh printCount, so its wrap limit is counted apart from the
                ' item's.
                For Each option_ In Item.itemOptions
                    itemName = "+ " + Trim(option_.optionName)
                    printCount = 0
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(option_.optionQuantity, 1, 2), 2, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(option_.optionPrice, 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
                    Do Until itemName.Length <= 0
                        If printCount = printline Then Exit Do
                        ' Each continuation row is indented by two spaces, so it holds 20
                        ' characters of option text in the 22-wide column. Example: a 50-character
                        ' option name ("+ " makes 52) prints 20 name characters, then 20, then the
                        ' last 10.
                        itemName = "  " + itemName  'enhanced on 20171114
                        itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                        itemUnpadded = RTrim(itemNamePadded)
                        If itemName.Length >= itemUnpadded.Length Then
                            itemName = itemName.Substring(itemUnpadded.Length)
                        Else
                            itemName = ""
                        End If
                        result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + "{ENTER}"
                        printCount = printCount + 1
                    Loop 'while
                Next 'next
                ' A blank line separates items, but none follows the last one, so the string ends
                ' right after the last item's rows.
                If i < Items.Count - 1 Then result = result & "{ENTER}"
            Next
        Catch ex As Exception
            ' On any exception, such as a null name or a null option list, the error is logged and
            ' the partial result is returned. A bad item cuts the list short at that point instead
            ' of throwing to the caller.
            Call WriteStatusLog_C("[POS PrintDaemon] error - " + ex.ToString)
        End Try
        Return result
    End Function

    Public Function ProductListString40_C(Items As List(Of JsonEntity.Items), fontScale As String, maxTextPerLine As String) As String
        Dim result As String = String.Empty
        Dim itemName As String = String.Empty
        Dim itemUnpadded As String = String.Empty
        Dim itemNamePadded As String = String.Empty
        Dim printCount As Integer = 0
        ' Line width comes from maxTextPerLine through NvlToInt32_C, with 40 as the fallback. The
        ' name column is that width minus 12, which leaves 3 for quantity and 9 for price: 40
        ' gives 28 + 3 + 9 = 40.
        Dim maxTextPerLine_ As Integer = NvlToInt32_C(maxTextPerLine, 40)
        Const printline As Integer = 10
        Dim fontName As String = "{FONT2}"

        ' Same mapping as the 32 builder, except that "1" selects {FONT6}.
        Select Case fontScale
            Case "1"
                fontName = "{FONT6}"
            Case "2"
                fontName = "{FONT1}"
            Case "3"
                fontName = "{FONT10}"
            Case Else
                fontName = "{FONT2}"
        End Select

        Try
            For i As Integer = 0 To Items.Count - 1
                Dim Item = Items(i)
                itemName = Trim(Item.name.Split("" & vbCrLf & "")(0))
                printCount = 0
                ' Same chunk-and-consume step as the 32 builder, with the column width taken from
                ' maxTextPerLine_ instead of a constant.
                itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                itemUnpadded = RTrim(itemNamePadded)
                If itemName.Length >= itemUnpadded.Length Then
                    itemName = itemName.Substring(itemUnpadded.Length)
                Else
                    itemName = ""
                End If

                ' First row uses the wider columns: 3 characters for quantity and 9 for price.
                result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(Item.quantity, 1, 3), 3, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(Item.price, 1, 9), 9, " ", HorizontalAlignment.Right) & "{ENTER}{FONT1}"
                ' Wrapping stops after printline continuation rows, so at most 11 × (width − 12)
                ' characters of the first name segment are printed.
                Do Until itemName.Length <= 0
                    If printCount = printline Then Exit Do
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + "{FONT1}" & "{ENTER}"
                    printCount = printCount + 1
                Loop

                For Each option_ In Item.itemOptions
                    ' Option rows are laid out like item rows, but in {FONT1} and with a "+ "
                    ' marker that uses two of the name column's characters.
                    itemName = "+ " + Trim(option_.optionName)
                    printCount = 0
                    itemNamePadded = CommonUtil.MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If

                    result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(option_.optionQuantity, 1, 3), 3, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(option_.optionPrice, 1, 9), 9, " ", HorizontalAlignment.Right) & "{ENTER}"
                    ' Unlike the 32 builder, this loop tests the trimmed remainder. A remainder of
                    ' only spaces, left when a chunk ended at a word gap, therefore prints no
                    ' blank indented row.
                    Do Until Trim(itemName).Length <= 0
                        If printCount = printline Then Exit Do
                        ' The two-space indent leaves width − 14 characters of option text on each
                        ' continuation row, for example 26 at width 40.
                        itemName = "  " + itemName  'enhanced on 20171114
                        itemNamePadded = CommonUtil.MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                        itemUnpadded = RTrim(itemNamePadded)
                        If itemName.Length >= itemUnpadded.Length Then
                            itemName = itemName.Substring(itemUnpadded.Length)
                        Else
                            itemName = ""
                        End If
                        result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + "{ENTER}"
                        printCount = printCount + 1
                    Loop 'while
                Next 'next
                ' Items are separated by one empty line, with none after the last item.
                If i < Items.Count - 1 Then result = result & "{ENTER}"
            Next
        Catch ex As Exception
            ' Errors are logged, and the rows built before the failure are still returned.
            Call WriteStatusLog_C("[POS PrintDaemon] error - " + ex.ToString)
        End Try
        Return result
    End Function

    Public Function ProductListString42_C(Items As List(Of JsonEntity.Items), fontScale As String, maxTextPerLine As String) As String
        Dim result As String = String.Empty
        Dim itemName As String = String.Empty
        Dim itemUnpadded As String = String.Empty
        Dim itemNamePadded As String = String.Empty
        Dim printCount As Integer = 0
        ' Same layout as the 40 builder but with 42 as the fallback width, giving 30 + 3 + 9 = 42.
        ' Only the fallback differs, so an explicit maxTextPerLine produces the same output as
        ' ProductListString40_C.
        Dim maxTextPerLine_ As Integer = NvlToInt32_C(maxTextPerLine, 42)
        Const printline As Integer = 10
        Dim fontName As String = "{FONT2}"

        ' Font mapping matches the 40 builder: "1" selects {FONT6}, and unknown codes fall back to
        ' {FONT2}.
        Select Case fontScale
            Case "1"
                fontName = "{FONT6}"
            Case "2"
                fontName = "{FONT1}"
            Case "3"
                fontName = "{FONT10}"
            Case Else
                fontName = "{FONT2}"
        End Select

        Try
            For i As Integer = 0 To Items.Count - 1
                Dim Item = Items(i)
                itemName = Trim(Item.name.Split("" & vbCrLf & "")(0))
                printCount = 0
                itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                itemUnpadded = RTrim(itemNamePadded)
                If itemName.Length >= itemUnpadded.Length Then
                    itemName = itemName.Substring(itemUnpadded.Length)
                Else
                    itemName = ""
                End If

                ' First row: font token, name column of width − 12, quantity in 3 and price in 9,
                ' then a line break back to {FONT1}.
                result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(Item.quantity, 1, 3), 3, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(Item.price, 1, 9), 9, " ", HorizontalAlignment.Right) & "{ENTER}{FONT1}"
                Do Until itemName.Length <= 0
                    If printCount = printline Then Exit Do
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + "{FONT1}" & "{ENTER}"
                    printCount = printCount + 1
                Loop

                For Each option_ In Item.itemOptions
                    itemName = "+ " + Trim(option_.optionName)
                    printCount = 0
                    itemNamePadded = CommonUtil.MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If

                    result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(option_.optionQuantity, 1, 3), 3, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(option_.optionPrice, 1, 9), 9, " ", HorizontalAlignment.Right) & "{ENTER}"
                    ' The trimmed test keeps a remainder made only of spaces from producing an
                    ' empty indented row.
                    Do Until Trim(itemName).Length <= 0
                        If printCount = printline Then Exit Do
                        itemName = "  " + itemName  'enhanced on 20171114
                        itemNamePadded = CommonUtil.MaskStyle_C(Mid_C(itemName, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left)
                        itemUnpadded = RTrim(itemNamePadded)
                        If itemName.Length >= itemUnpadded.Length Then
                            itemName = itemName.Substring(itemUnpadded.Length)
                        Else
                            itemName = ""
                        End If
                        result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, maxTextPerLine_ - 12), maxTextPerLine_ - 12, " ", HorizontalAlignment.Left) + "{ENTER}"
                        printCount = printCount + 1
                    Loop 'while
                Next 'next
                If i < Items.Count - 1 Then result = result & "{ENTER}"
            Next
        Catch ex As Exception
            ' Errors are logged, and the partial result is returned to the dispatcher.
            Call WriteStatusLog_C("[POS PrintDaemon] error - " + ex.ToString)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Same 32-column layout as ProductListString32_C, except that the lines of the item name after
    ''' the first line break are printed as extra rows instead of being dropped.
    ''' </summary>
    Public Function ProductListString32_C2(Items As List(Of JsonEntity.Items), fontScale As String) As String

        Dim result As String = String.Empty
        Dim itemName As String = String.Empty
        Dim itemNamePadded As String = String.Empty
        Dim itemUnpadded As String = String.Empty
        Dim printCount As Integer = 0
        ' Same column widths as the other 32 builder: 22 + 2 + 8 = 32.
        Const padding As Integer = 22
        Const printline As Integer = 10
        Dim fontName As String = "{FONT2}"

        Select Case fontScale
            Case "1"
                fontName = "{FONT2}"
            Case "2"
                fontName = "{FONT1}"
            Case "3"
                fontName = "{FONT10}"
            Case Else
                fontName = "{FONT2}"
        End Select

        Try
            For i As Integer = 0 To Items.Count - 1
                Dim Item = Items(i)
                ' VB's Split with vbCrLf splits on the two-character CR LF sequence. Only the
                ' first line feeds the wrapped name and the quantity and price row.
                itemName = Trim(Split(Item.name, vbCrLf)(0))
                printCount = 0
                itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                itemUnpadded = RTrim(itemNamePadded)
                If itemName.Length >= itemUnpadded.Length Then
                    itemName = itemName.Substring(itemUnpadded.Length)
                Else
                    itemName = ""
                End If
                ' First row matches ProductListString32_C: name column, then quantity in 2 and
                ' price in 8.
                result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(Item.quantity, 1, 2), 2, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(Item.price, 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}{FONT1}"
                Do Until itemName.Length <= 0
                    If printCount = printline Then Exit Do
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    result = result + fontName + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + "{FONT1}" & "{ENTER}"
                    printCount = printCount + 1
                Loop

                ' Each further name line gets one row in the item font, cut to 22 characters.
                ' These rows are neither trimmed nor wrapped and don't count against printline.
                ' Example: "Burger" CR LF "No onion" prints the Burger row with quantity and
                ' price, then a "No onion" row, before any options.
                If Split(Item.name, vbCrLf).Length > 1 Then
                    For pcount As Integer = 1 To Split(Item.name, vbCrLf).Length - 1
                        result &= fontName & MaskStyle_C(Mid_C(Split(Item.name, vbCrLf)(pcount), 1, padding), padding, " ", HorizontalAlignment.Left) & "{FONT1}{ENTER}"
                    Next
                End If

                For Each option_ In Item.itemOptions
                    itemName = "+ " + Trim(option_.optionName)
                    printCount = 0
                    itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                    itemUnpadded = RTrim(itemNamePadded)
                    If itemName.Length >= itemUnpadded.Length Then
                        itemName = itemName.Substring(itemUnpadded.Length)
                    Else
                        itemName = ""
                    End If
                    ' Option rows work as in the other 32 builder, with a "+ " marker and their
                    ' own quantity and price columns.
                    result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + MaskStyle_C(Mid_C(option_.optionQuantity, 1, 2), 2, " ", HorizontalAlignment.Right) + MaskStyle_C(Mid_C(option_.optionPrice, 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
                    Do Until itemName.Length <= 0
                        If printCount = printline Then Exit Do
                        ' The indent leaves 20 characters of option text on each continuation row.
                        itemName = "  " + itemName  'enhanced on 20171114
                        itemNamePadded = MaskStyle_C(Mid_C(itemName, 1, padding), padding, " ", HorizontalAlignment.Left)
                        itemUnpadded = RTrim(itemNamePadded)
                        If itemName.Length >= itemUnpadded.Length Then
                            itemName = itemName.Substring(itemUnpadded.Length)
                        Else
                            itemName = ""
                        End If
                        result = result + "{FONT1}" + MaskStyle_C(Mid_C(itemNamePadded, 1, padding), padding, " ", HorizontalAlignment.Left) + "{ENTER}"
                        printCount = printCount + 1
                    Loop 'while
                Next 'next
                ' A blank line goes between items only, never after the last one.
                If i < Items.Count - 1 Then result = result & "{ENTER}"
            Next
        Catch ex As Exception
            ' On failure, the error is logged and the text built so far is returned.
            Call WriteStatusLog_C("[POS PrintDaemon] error - " + ex.ToString)
        End Try
        Return result
    End Function

End Class
