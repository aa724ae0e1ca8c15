Imports System.Text

Partial Public Class TemplateClass

#Region "BasicFunctions_40"
    ''' <summary>
    ''' Renders one template code into the text for a single receipt block. The result mixes {…}
    ''' markers such as {FONT1}, {ENTER} and {CENTER} with raw command text. An unknown code returns
    ''' "{EMPTY}" unchanged.
    ''' </summary>
    Public Function ReceiptCodeValue40_C(ByVal code As String, ByVal orderItems As JsonEntity.OrderItem, fontScale As String, maxTextPerLine As String) As String
        ' "{EMPTY}" means nothing to print. The single price-line cases test for it, and every
        ' case that appends with &= keeps it at the front of its output.
        Dim resultValue As String = "{EMPTY}"
        ' Only the note, alcohol note and total-amount cases overwrite this marker. Every other
        ' case builds its output without reading it, so the {FONT1} default never reaches the
        ' result on its own.
        Dim tempFont As String = "{FONT1}"
        ' All padding below uses this width in columns. 40 is the fallback passed in for when
        ' maxTextPerLine gives no value.
        Dim maxTextLength As Integer = CommonUtil.NvlToInt32_C(maxTextPerLine, 40)
        ' Each wrapping case reuses this as the text still waiting to be printed. Its length
        ' reaching zero is what ends that case's loop.
        Dim note As String

        ' This wrapping state is shared by the note, alcohol note and footer cases. Each of those
        ' cases resets it before use.
        Dim line As String = String.Empty
        ' This keeps the current line with trailing spaces removed, and its length is how many
        ' characters a pass consumes from note. An all-space chunk therefore consumes nothing.
        Dim previousLine As String = String.Empty
        ' The declaration gives no initial value, so it is set here. The wrapping cases still set
        ' it again from their own source text.
        note = String.Empty
        ' This counts the lines produced for the current source text. The wrapping loops compare
        ' it with 10 to stop, and they reset it for every note and every footer string.
        Dim lineNumber As Integer = 0

        ' The code must match a case label exactly, braces included. There is no Case Else, so a
        ' code that matches nothing skips every branch and reaches the return with the "{EMPTY}"
        ' start value.
        Select Case code
            ' This test page reads nothing from orderItems or fontScale. Its rows use a fixed
            ' width of 20 whatever maxTextPerLine holds, although maxTextLength was already parsed
            ' above.
            Case "{FONTCHECK}"
                ' This appends to the "{EMPTY}" start value, so the test page output begins with
                ' that marker.
                resultValue &= "{FONT1}기존사용 폰트{ENTER}"
                ' Each row puts a raw command prefix ahead of a sample that is cut and padded to
                ' exactly 20 columns, left-aligned, so rows differ only by their prefix. Some
                ' prefixes in this first section appear more than once under different labels.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|0")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트1 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This row's prefix string is the same as the 폰트6 row further down. Both rows
                ' carry the same prefix under different labels.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|1")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트2 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' The 폰트(크게1) and 폰트(크게2) rows at the end of this section reuse this exact prefix
                ' string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트3 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' The same prefix string appears again as row [56] of the second sweep, so the two
                ' printed rows can be compared.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|56")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트4 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' Row [17] of the second sweep repeats this prefix string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|17")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트5 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This prefix matches the 폰트2 row, and row [1] of the second sweep uses it too.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|1")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트6 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' Row [2] of the second sweep uses this same prefix string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|2")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트7 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' Row [48] of the first sweep repeats this prefix string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|48")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트8 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' Row [56] of the first sweep repeats this prefix string. The 폰트4 row has the same
                ' third value but a different first value.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|56")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트9 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This label is 21 characters, one more than the 20 taken by Mid_C, so the printed
                ' sample loses its final character. The same prefix is row [16] of the first
                ' sweep.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("DoubleH fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This label is also 21 characters and is cut by one. Its prefix string returns as
                ' row [32] of the first sweep.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|32")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("DoubleW fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' At 25 characters this label loses its last five to the 20-character cut, which
                ' removes the whole final word. The prefix equals the 폰트1 row and row [0] of the
                ' first sweep.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|0")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("FontDefault fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' The label is cut to 20 characters, but the distinguishing digit sits near the
                ' front. The two 크게 rows therefore stay distinguishable even though they share one
                ' prefix.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트(크게1) fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' Its prefix string matches the 폰트3 row and the 폰트(크게1) row just above. Only the
                ' label digit tells these rows apart on paper.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("폰트(크게2) fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This section sweeps the third prefix value from 0 to 99, with 27 as the first
                ' value. Each label [n] matches that value, so a printed row can be traced back to
                ' its prefix.
                resultValue &= "{ENTER}{ENTER}{FONT1}확인용 폰트{ENTER}"
                ' Row [0] repeats the prefix string of the 폰트1 and FontDefault rows in the first
                ' section. The labels [0] to [9] are shorter than 20 characters, so each is
                ' padded, not cut.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|0")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[0] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|1")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[1] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|2")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[2] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|3")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[3] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|4")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[4] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|5")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[5] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|6")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[6] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|7")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[7] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|8")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[8] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|9")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[9] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' From [10] onward the label is one character longer, but it still fits within 20
                ' columns. So Mid_C cuts nothing in either sweep, and only the trailing padding
                ' shrinks.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|10")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[10] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|11")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[11] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|12")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[12] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|13")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[13] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|14")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[14] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|15")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[15] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This row carries the same prefix string as the DoubleH row in the first section.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[16] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|17")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[17] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|18")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[18] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|19")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[19] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|20")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[20] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|21")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[21] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|22")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[22] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|23")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[23] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|24")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[24] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|25")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[25] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|26")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[26] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|27")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[27] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|28")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[28] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|29")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[29] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|30")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[30] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|31")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[31] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This row carries the same prefix string as the DoubleW row in the first section.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|32")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[32] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|33")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[33] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|34")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[34] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|35")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[35] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|36")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[36] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|37")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[37] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|38")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[38] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|39")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[39] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|40")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[40] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|41")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[41] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|42")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[42] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|43")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[43] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|44")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[44] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|45")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[45] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|46")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[46] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|47")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[47] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This row repeats the 폰트8 row's prefix string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|48")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[48] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|49")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[49] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|50")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[50] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|51")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[51] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|52")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[52] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|53")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[53] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|54")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[54] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|55")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[55] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This row repeats the 폰트9 row's prefix string.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|56")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[56] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|57")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[57] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|58")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[58] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|59")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[59] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|60")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[60] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|61")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[61] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|62")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[62] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|63")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[63] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|64")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[64] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|65")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[65] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|66")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[66] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|67")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[67] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|68")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[68] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|69")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[69] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|70")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[70] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|71")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[71] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|72")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[72] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|73")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[73] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|74")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[74] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|75")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[75] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|76")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[76] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|77")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[77] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|78")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[78] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|79")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[79] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|80")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[80] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|81")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[81] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|82")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[82] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|83")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[83] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|84")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[84] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|85")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[85] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|86")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[86] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|87")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[87] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|88")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[88] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|89")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[89] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|90")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[90] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|91")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[91] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|92")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[92] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|93")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[93] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|94")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[94] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|95")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[95] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|96")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[96] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|97")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[97] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|98")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[98] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' The first sweep ends on this row. The heading line that follows adds two {ENTER}
                ' markers before the second sweep starts, which leaves a visible gap between the
                ' sections.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("27|33|99")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[99] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This section repeats the 0 to 99 sweep with 29 as the first value, labelled the
                ' same way.
                resultValue &= "{ENTER}{ENTER}{FONT1}확인용 폰트2{ENTER}"
                ' The second sweep keeps the label numbering of the first, so row [n] in one sweep
                ' lines up with row [n] in the other. Only the first prefix value changes between
                ' the two sweeps.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|0")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[0] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This is the prefix string of both the 폰트2 and 폰트6 rows in the first section.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|1")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[1] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This is the same prefix string as the 폰트7 row.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|2")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[2] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|3")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[3] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|4")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[4] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|5")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[5] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|6")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[6] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|7")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[7] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|8")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[8] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|9")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[9] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|10")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[10] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|11")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[11] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|12")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[12] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|13")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[13] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|14")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[14] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|15")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[15] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This is the same prefix string as the 폰트3 row and both 크게 rows.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|16")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[16] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This is the same prefix string as the 폰트5 row.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|17")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[17] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|18")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[18] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|19")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[19] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|20")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[20] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|21")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[21] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|22")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[22] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|23")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[23] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|24")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[24] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|25")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[25] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|26")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[26] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|27")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[27] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|28")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[28] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|29")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[29] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|30")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[30] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|31")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[31] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|32")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[32] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|33")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[33] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|34")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[34] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|35")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[35] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|36")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[36] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|37")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[37] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|38")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[38] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|39")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[39] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|40")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[40] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|41")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[41] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|42")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[42] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|43")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[43] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|44")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[44] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|45")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[45] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|46")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[46] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|47")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[47] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|48")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[48] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|49")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[49] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|50")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[50] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|51")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[51] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|52")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[52] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|53")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[53] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|54")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[54] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|55")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[55] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' This is the same prefix string as the 폰트4 row.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|56")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[56] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|57")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[57] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|58")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[58] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|59")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[59] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|60")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[60] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|61")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[61] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|62")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[62] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|63")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[63] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|64")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[64] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|65")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[65] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|66")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[66] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|67")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[67] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|68")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[68] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|69")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[69] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|70")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[70] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|71")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[71] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|72")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[72] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|73")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[73] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|74")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[74] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|75")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[75] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|76")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[76] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|77")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[77] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|78")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[78] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|79")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[79] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|80")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[80] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|81")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[81] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|82")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[82] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|83")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[83] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|84")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[84] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|85")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[85] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|86")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[86] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|87")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[87] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|88")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[88] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|89")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[89] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|90")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[90] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|91")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[91] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|92")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[92] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|93")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[93] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|94")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[94] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|95")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[95] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|96")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[96] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|97")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[97] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|98")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[98] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
                ' The test page ends on this row, with no {FONT1} after it, unlike the note
                ' blocks, which close with one.
                resultValue &= CommonUtil.DecToChar_C(CommonUtil.Nvl_C("29|33|99")) & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[99] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) & "{ENTER}"
            ' This case assigns, not appends, so the "{EMPTY}" start value is dropped. It ends
            ' without {ENTER}, unlike the three LOGO cases below. The 13-character text fits whole
            ' when the half width is at least 13, which holds from width 26: width 25 gives
            ' CInt(12.5) = 12, so one character is cut.
            Case "{LOGOTEXT}"
                ' The field is half the line width. CInt rounds a .5 result to the even integer,
                ' so width 40 gives 20, 41 gives 20 and 43 gives 22.
                resultValue = "{FONT9}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("fennelio eats", 1, CInt(maxTextLength / 2)), CInt(maxTextLength / 2), " ", HorizontalAlignment.Left)
            ' There is no {ENTER} after the order id, so whatever the template places next
            ' continues on the same output line.
            Case "{주문번호}"
                ' The order id is cut and centered in half the line width, e.g. 21 columns at
                ' width 42.
                resultValue = "{FONT5}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C(orderItems.abbrOrderId, 1, CInt(maxTextLength / 2)), CInt(maxTextLength / 2), " ", HorizontalAlignment.Center)
            ' The value of tpt is printed as given, only cut and centered. No number formatting or
            ' unit is added here.
            Case "{도착지연}"
                ' With VB's string =, Nothing compares equal to "". A missing tpt and an empty one
                ' therefore both print a single blank line instead of the delay block.
                If orderItems.tpt = "" Then
                    ' A plain {ENTER} is returned here, not the "{EMPTY}" start value. The
                    ' template therefore still advances one line when there is no delay to show.
                    resultValue = "{ENTER}"
                Else
                    ' The heading is padded to a fixed 40 columns whatever maxTextLength is. Only
                    ' the delay value after it follows the configured width.
                    resultValue = "{FONT1}" & CommonUtil.MaskStyle_C("배달파트너 도착 지연", 40, " ", HorizontalAlignment.Center) & _
                                  "{FONT5}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C(orderItems.tpt, 1, CInt(maxTextLength / 2)), CInt(maxTextLength / 2), " ", HorizontalAlignment.Center)
                End If
            ' The note block always begins with a font marker and ends with {FONT1}. An empty or
            ' missing note still produces those two markers with no lines between them.
            Case "{노트}"
                ' fontScale "1", "2" and "3" select {FONT6}, {FONTD} and {FONTH}. Any other value,
                ' including empty, falls back to {FONT2}. The alcohol note uses the same table,
                ' and the two total-amount cases use a different one.
                Select Case fontScale
                    ' The match is an exact string comparison. Values such as "01" or " 1" are not
                    ' "1" and get the {FONT2} default.
                    Case "1"
                        tempFont = "{FONT6}"
                    Case "2"
                        tempFont = "{FONTD}"
                    Case "3"
                        tempFont = "{FONTH}"
                    ' This default also covers a fontScale of Nothing, because the Select compares
                    ' strings and Nothing is treated as "".
                    Case Else
                        tempFont = "{FONT2}"
                End Select

                ' This assigns and drops "{EMPTY}", so the note output starts with the font
                ' marker, not with the start value.
                resultValue = tempFont
                ' The wrapping state is reset before each use, so this block does not rely on
                ' values set by the declarations above.
                line = String.Empty
                previousLine = String.Empty
                ' VB's Trim returns an empty string for Nothing, so a missing note gives length 0
                ' and the loop below never runs. Leading spaces are removed, so the first chunk
                ' starts with visible text.
                note = Trim(orderItems.note)
                lineNumber = 0

                ' Any exception inside the loop is swallowed. Lines already appended stay in the
                ' result, and the block still closes with {FONT1}.
                Try
                    ' Each pass takes up to maxTextLength characters and centers them on one line.
                    ' At most 10 lines print, and any text left after that is dropped. At width
                    ' 40, a 95-character note gives lines of 40, 40 and 15 characters.
                    While note.Length > 0
                        ' The 10-line cap also ends the loop when a chunk is all spaces. RTrim
                        ' then gives length 0, nothing is consumed, and the same text would
                        ' repeat.
                        If lineNumber = 10 Then
                            ' Leaving here drops the rest of the note without any marker. At width
                            ' 40, text beyond the first 400 consumed characters never prints.
                            Exit While
                        End If

                        ' The chunk is centered in the full width, so a short last chunk of 15
                        ' characters at width 40 is padded on both sides.
                        line = CommonUtil.MaskStyle_C(ModUtil.Mid_C(note, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Center)
                        ' The consumed length is the line with trailing spaces removed. For a full
                        ' chunk that is the chunk minus any trailing spaces, and those spaces
                        ' start the next line. For a short last chunk, centering adds leading
                        ' spaces that RTrim keeps, so the trimmed line can be longer than the text
                        ' still left.
                        previousLine = RTrim(line)

                        ' Substring with a start index past the end of the string throws. When the
                        ' padded line is longer than the remaining text, the remainder is cleared
                        ' here instead.
                        If note.Length >= previousLine.Length Then
                            ' Substring uses a 0-based start, so passing the consumed length keeps
                            ' everything after the characters already printed. A trailing space
                            ' removed by RTrim stays at the front of the remainder.
                            note = note.Substring(previousLine.Length)
                        Else
                            ' This empties the remainder, so the While test fails on the next
                            ' check and the loop ends after the current line is appended.
                            note = ""
                        End If

                        ' The line is already padded to maxTextLength, so this second cut and pad
                        ' is applied to a full-width string before {ENTER} ends the printed row.
                        resultValue &= CommonUtil.MaskStyle_C(ModUtil.Mid_C(line, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Center) & "{ENTER}"
                        ' The counter rises only after a line has been appended. The cap of 10
                        ' therefore counts printed lines, not attempts.
                        lineNumber += 1

                        If (Trim(orderItems.note).IndexOf(line) < 0) Then
                            line = previousLine
                        End If
                    End While
                Catch ex As Exception
                End Try

                ' This switches back to {FONT1}, so the note's font marker does not carry into
                ' blocks the caller appends next.
                resultValue &= "{FONT1}"
            ' The alcohol note prints as its own font-marked block. Nothing here joins it to the
            ' ordinary note, so a template includes both codes to print both.
            Case "{주류노트}"
                ' This table is a separate copy of the one in the note case. Changing the note's
                ' font mapping does not change this one.
                Select Case fontScale
                    Case "1"
                        tempFont = "{FONT6}"
                    Case "2"
                        tempFont = "{FONTD}"
                    Case "3"
                        tempFont = "{FONTH}"
                    Case Else
                        tempFont = "{FONT2}"
                End Select

                ' As in the note case, the start value is replaced by the font marker. An empty
                ' alcohol note yields only this marker and the closing {FONT1}.
                resultValue = tempFont
                line = String.Empty
                previousLine = String.Empty
                ' The alcohol note uses the same chunking, consumed-length rule and 10-line cap as
                ' the note block.
                note = Trim(orderItems.alcoholNote)
                ' The cap restarts at 0 for this block, so the alcohol note gets its own 10 lines
                ' whatever the note case printed in an earlier call.
                lineNumber = 0

                ' Any exception thrown while wrapping is swallowed. Lines appended before it stay,
                ' and the closing {FONT1} is still added.
                Try
                    While note.Length > 0
                        If lineNumber = 10 Then
                            ' Text past the tenth line is dropped here without any marker, as in
                            ' the note case.
                            Exit While
                        End If

                        ' Centering pads a short final chunk on both sides, which is why the
                        ' length check below is needed.
                        line = CommonUtil.MaskStyle_C(ModUtil.Mid_C(note, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Center)
                        ' The length of the trimmed line decides how far the remaining text
                        ' advances.
                        previousLine = RTrim(line)

                        ' When centering makes the trimmed line longer than the text that is left,
                        ' the else branch clears the remainder so Substring is never given an
                        ' index past the end.
                        If note.Length >= previousLine.Length Then
                            note = note.Substring(previousLine.Length)
                        Else
                            note = ""
                        End If

                        ' Each printed row is full width and followed by {ENTER}. At width 40, a
                        ' 50-character alcohol note prints as one 40-character row and one
                        ' centered 10-character row.
                        resultValue &= CommonUtil.MaskStyle_C(ModUtil.Mid_C(line, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Center) & "{ENTER}"
                        lineNumber += 1
                    End While
                Catch ex As Exception
                End Try

                ' This closing marker switches back to {FONT1} after the alcohol note's own font.
                resultValue &= "{FONT1}"
            ' The header is a fixed literal with no {ENTER} and no font marker. It assigns, so the
            ' start value is dropped.
            Case "{상품리스트헤더}"
                ' The header spacing is set by hand for each width. Only 42, 46 and 48 have their
                ' own rows, and every other width, including the default 40, gets the last one.
                ' Only the gap before 수량 differs between rows, so a new width needs its own row.
                Select Case maxTextLength
                    ' In every row of this Select, 수량 and 금액 are separated by the same five
                    ' spaces, and only the gap after 메뉴 changes with the width.
                    Case 42
                        resultValue = "메뉴                         수량     금액"
                    Case 46
                        resultValue = "메뉴                             수량     금액"
                    Case 48
                        resultValue = "메뉴                               수량     금액"
                    ' Widths such as 44, 50 or a parsed fallback of 40 land here, so the header
                    ' does not grow with the line for them.
                    Case Else
                        resultValue = "메뉴                       수량     금액"
                End Select
            ' The item lines come entirely from ProductListString_C, and the result replaces the
            ' "{EMPTY}" start value.
            Case "{상품리스트}"
                ' This passes the literal 40 and the unparsed maxTextPerLine string, not the
                ' parsed maxTextLength.
                resultValue = ProductListString_C(40, orderItems.items, fontScale, maxTextPerLine)
            ' Each of the four single price cases returns one line for one named item. If the name
            ' is absent, the template slot receives the "{EMPTY}" start value.
            Case "{주문금액}"
                ' Only the first price item whose name exactly equals "주문금액" is used, compared
                ' with case-sensitive Equals. The name takes a 10-column left-aligned field and
                ' the price is right-aligned in maxTextLength - 10 columns, e.g. 10 + 30 at width
                ' 40.
                For Each priceItem In orderItems.priceItems
                    ' String.Equals compares ordinally, so a name with an extra space, such as
                    ' "주문금액 ", is not matched.
                    If priceItem.name.Equals("주문금액") Then
                        ' Example at width 40: the 4-character name is padded left to 10 columns,
                        ' and a price such as "15,000원" is right-aligned in the remaining 30, so
                        ' the line fills exactly 40 columns.
                        resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
                        ' Leaving the loop at the first match means later items with the same name
                        ' are ignored here. The {가격정보} case would still print them.
                        Exit For
                    End If
                Next

                ' If no item matched, resultValue still holds the "{EMPTY}" start value and is
                ' returned without {ENTER}. This test depends on that exact sentinel, so it must
                ' stay equal to the initial value.
                If Not resultValue.Equals("{EMPTY}") Then
                    ' The {ENTER} is added only once a line was built, so a missing item adds no
                    ' blank row.
                    resultValue &= "{ENTER}"
                End If
            ' Both the name and the price come from the matched item. This method adds no sign or
            ' currency text to the discount.
            Case "{할인금액}"
                ' This uses the same first-match lookup and 10 / (width - 10) layout as the order
                ' amount, keyed on "할인금액".
                For Each priceItem In orderItems.priceItems
                    ' The match needs the exact name "할인금액", with the same ordinal comparison as
                    ' the order amount.
                    If priceItem.name.Equals("할인금액") Then
                        ' The price is cut to width minus 10 before it is right-aligned, so a
                        ' price longer than that loses its trailing characters.
                        resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next

                ' This compares against the start value to see whether the loop found a match, as
                ' the order amount case does.
                If Not resultValue.Equals("{EMPTY}") Then
                    resultValue &= "{ENTER}"
                End If
            ' When the name is absent this case returns the "{EMPTY}" start value with no line
            ' break, like the other single price lines.
            Case "{쿠팡캐시}"
                ' This uses the same first-match lookup and layout as the order amount, keyed on
                ' the name in the condition below.
                For Each priceItem In orderItems.priceItems
                    ' The comparison is ordinal, so only an exact character-for-character name
                    ' matches.
                    If priceItem.name.Equals("쿠팡캐시") Then
                        resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
                        ' The first matching item ends the search, and duplicates further down the
                        ' list are not printed by this case.
                        Exit For
                    End If
                Next

                ' Both the match test and the {ENTER} follow the same pattern as the order amount
                ' case.
                If Not resultValue.Equals("{EMPTY}") Then
                    resultValue &= "{ENTER}"
                End If
            ' The delivery fee line uses the same lookup and layout. At width 48 the price field
            ' grows to 38 columns.
            Case "{배달비}"
                ' This uses the same first-match lookup and layout as the order amount, keyed on
                ' "배달비".
                For Each priceItem In orderItems.priceItems
                    ' An exact ordinal match on the name is needed here too.
                    If priceItem.name.Equals("배달비") Then
                        resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(priceItem.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
                        ' Exiting at the first match keeps this to one line even when the list
                        ' holds the name twice.
                        Exit For
                    End If
                Next

                ' No blank row is added when the fee item is missing.
                If Not resultValue.Equals("{EMPTY}") Then
                    resultValue &= "{ENTER}"
                End If
            ' This case does not filter out the names handled by the single-price cases above. A
            ' template that uses both prints those lines twice.
            Case "{가격정보}"
                ' Every price item prints in list order with the same 10 / (width - 10) layout.
                ' Because this appends with &=, the output keeps the leading "{EMPTY}", and an
                ' empty list returns just "{EMPTY}".
                For Each item In orderItems.priceItems
                    ' Names longer than 10 characters are cut to 10, and each price is cut to the
                    ' width minus 10 before it is right-aligned.
                    resultValue &= CommonUtil.MaskStyle_C(ModUtil.Mid_C(item.name, 1, 10), 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(item.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
                    ' Each price item ends with its own {ENTER}, so the last line is followed by a
                    ' break as well.
                    resultValue &= "{ENTER}"
                Next
            ' The customer total prints with one of these font markers and no closing {FONT1}. The
            ' font set here stays in effect for whatever the template prints next.
            Case "{결제금액}"
                ' This table differs from the note table: scale "2" gives {FONT1}, and scale "3"
                ' shares {FONT2} with the default.
                Select Case fontScale
                    ' As in the note table, fontScale is matched as an exact string, and anything
                    ' other than "1", "2" or "3" takes the Case Else font.
                    Case "1"
                        tempFont = "{FONT6}"
                    Case "2"
                        tempFont = "{FONT1}"
                    Case "3"
                        tempFont = "{FONT2}"
                    ' A missing or unrecognised fontScale gives {FONT2}, the same font as scale
                    ' "3".
                    Case Else
                        tempFont = "{FONT2}"
                End Select

                ' There is no trailing {ENTER} here, unlike the price lines. The name field is 10
                ' columns, and the amount gets the remaining maxTextLength - 10 columns,
                ' right-aligned.
                resultValue = tempFont & CommonUtil.MaskStyle_C(orderItems.totalAmount.customer.name, 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(orderItems.totalAmount.customer.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
            ' This case reads totalAmount.store instead of totalAmount.customer. The font table is
            ' a separate copy of the one above.
            Case "{결제금액매장}"
                ' The store table matches the customer table value for value. Changing one of them
                ' does not change the other.
                Select Case fontScale
                    Case "1"
                        tempFont = "{FONT6}"
                    Case "2"
                        tempFont = "{FONT1}"
                    Case "3"
                        tempFont = "{FONT2}"
                    Case Else
                        ' The name is passed to MaskStyle_C without a Mid_C cut, unlike the price,
                        ' so how a store name over 10 characters is handled rests on MaskStyle_C
                        ' alone.
                        tempFont = "{FONT2}"
                End Select

                ' This is the store copy of the total line, with the same font table and the same
                ' 10 / (width - 10) layout.
                resultValue = tempFont & CommonUtil.MaskStyle_C(orderItems.totalAmount.store.name, 10, " ", HorizontalAlignment.Left) & CommonUtil.MaskStyle_C(ModUtil.Mid_C(orderItems.totalAmount.store.price, 1, (maxTextLength - 10)), (maxTextLength - 10), " ", HorizontalAlignment.Right)
            ' Footer strings print in list order with no font marker around them, so they use
            ' whatever font the template left active.
            Case "{풋터}"
                ' Each footer string is wrapped separately, left-aligned, with its own 10-line
                ' cap. With left alignment the trimmed last chunk matches the remaining text, so
                ' the remainder empties through Substring.
                For Each info In orderItems.footerInfo.customer
                    ' The state is reset for every footer string, so one string's leftover text or
                    ' line count never spills into the next.
                    line = String.Empty
                    previousLine = String.Empty
                    ' Surrounding spaces are trimmed, so a footer string made only of spaces
                    ' produces no lines at all.
                    note = Trim(info)
                    lineNumber = 0

                    ' An exception ends only the current footer string, and the For Each continues
                    ' with the next one.
                    Try
                        ' Example at width 40: a 90-character string prints as lines of 40, 40 and
                        ' 10 characters. If a chunk ends in a space, that space leads the next
                        ' line.
                        While note.Length > 0
                            ' The cap is per footer string. A list of three long strings can
                            ' therefore print up to 30 lines in total.
                            If lineNumber = 10 Then
                                Exit While
                            End If

                            ' Left alignment pads only on the right, so RTrim never yields more
                            ' characters than the chunk took from note.
                            line = CommonUtil.MaskStyle_C(ModUtil.Mid_C(note, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Left)
                            previousLine = RTrim(line)

                            ' For left-aligned text this test holds on every pass, and Substring
                            ' advances the remainder.
                            If note.Length >= previousLine.Length Then
                                note = note.Substring(previousLine.Length)
                            Else
                                note = ""
                            End If

                            ' These lines are appended after the "{EMPTY}" start value, so the
                            ' footer output begins with that marker. An empty customer list
                            ' returns "{EMPTY}" alone.
                            resultValue &= CommonUtil.MaskStyle_C(ModUtil.Mid_C(line, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Left) & "{ENTER}"
                            ' Every printed line counts toward this string's cap of 10, including
                            ' a line made only of a carried-over space and padding.
                            lineNumber += 1
                        End While
                    Catch ex As Exception
                    End Try
                Next
            ' Like the customer footer, this appends to the start value, so the store footer
            ' output begins with "{EMPTY}".
            Case "{풋터매장}"
                ' The store footer list is wrapped the same way as the customer footer: each
                ' string separately, left-aligned, with its own 10-line cap.
                For Each info In orderItems.footerInfo.store
                    ' The state is reset for each store footer string, as in the customer loop.
                    line = String.Empty
                    previousLine = String.Empty
                    ' Trimming here also drops leading spaces, so each string's first line starts
                    ' with visible text.
                    note = Trim(info)
                    ' The 10-line cap restarts for each store footer string.
                    lineNumber = 0

                    ' An exception ends only the current store string, and the loop moves on to
                    ' the next one.
                    Try
                        While note.Length > 0
                            ' More than 10 lines of text for one string is silently cut here.
                            If lineNumber = 10 Then
                                Exit While
                            End If

                            ' The chunk is taken left-aligned, as in the customer footer.
                            line = CommonUtil.MaskStyle_C(ModUtil.Mid_C(note, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Left)
                            previousLine = RTrim(line)

                            ' This test keeps the Substring start within the remaining text.
                            If note.Length >= previousLine.Length Then
                                note = note.Substring(previousLine.Length)
                            Else
                                note = ""
                            End If

                            ' Each line is padded to the full width and followed by {ENTER}.
                            resultValue &= CommonUtil.MaskStyle_C(ModUtil.Mid_C(line, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Left) & "{ENTER}"
                            lineNumber += 1
                        End While
                    Catch ex As Exception
                    End Try
                Next
            ' Both branches append to the start value, so this block's output begins with
            ' "{EMPTY}".
            Case "{CS정보}"
                ' An empty QR text takes this branch. It prints csInfo centered across the full
                ' width in {FONT2}, then switches back to {FONT1}.
                If CommonUtil.Nvl_C(orderItems.csInfoWithQrCode, "") = "" Then
                    ' At width 40, csInfo longer than 40 characters is cut, because this branch
                    ' prints only one line.
                    resultValue &= "{ENTER}{FONT2}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C(orderItems.csInfo, 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Center) & "{ENTER}{FONT1}"
                Else
                    ' The first line of the split text becomes the QR payload, and the QR command
                    ' has no {ENTER} after it. Every later line is printed centered as plain text,
                    ' each followed by its own {ENTER}.
                    Dim infos As String() = Split(orderItems.csInfoWithQrCode, vbCrLf)
                    ' Split on vbCrLf breaks only at carriage-return plus line-feed pairs. Text
                    ' separated by bare line feeds stays one element, so all of it becomes the QR
                    ' payload.
                    Dim length As Integer = infos.Length

                    ' Split returns at least one element for any string, so the i = 0 branch runs
                    ' whenever this branch is taken.
                    For i As Integer = 0 To length - 1
                        ' Only the first element goes to GenerateQRCommand, and every other
                        ' element prints as text.
                        If i = 0 Then
                            ' GetString decodes the command bytes as ISO-8859-1, one character per
                            ' byte, so every byte reaches the result unchanged.
                            resultValue &= "{ENTER}{CENTER}" & System.Text.Encoding.GetEncoding("ISO-8859-1").GetString(GenerateQRCommand(Split(orderItems.csInfoWithQrCode, vbCrLf)(i)))
                        Else
                            ' Split runs again on each pass and is indexed with i, which yields
                            ' the same element as infos(i). An empty element, such as one after a
                            ' trailing vbCrLf, still prints {CENTER}{ENTER}, a blank line.
                            resultValue &= "{CENTER}" & Split(orderItems.csInfoWithQrCode, vbCrLf)(i) & "{ENTER}"
                        End If
                    Next
                End If
            ' The label is 5 characters, so the 16-character cut leaves it whole. Unlike the LOGO
            ' variants, no {ENTER} follows, so the template sets the line break.
            Case "{고객용}"
                ' The label is cut to 16 characters, then centered across the full line width.
                resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C("[고객용]", 1, 16), maxTextLength, " ", HorizontalAlignment.Center)
            ' The store label is built like the customer label, centered across the full width
            ' with no {ENTER}.
            Case "{매장용}"
                resultValue = CommonUtil.MaskStyle_C(ModUtil.Mid_C("[매장용]", 1, 16), maxTextLength, " ", HorizontalAlignment.Center)
            ' Example at width 40: 16 logo columns plus 8 label columns take 24 of the 40, and the
            ' other 16 are not filled. The logo text is cut once width is 33 or less, where
            ' CInt(12.5) = 12.
            Case "{LOGO테스트}"
                ' The logo field is maxTextLength / 2 - 4 columns, followed by an 8-column
                ' right-aligned label, e.g. 16 + 8 at width 40. CInt rounds .5 results to even, so
                ' width 41 also gives 16.
                resultValue = "{FONT9}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("fennelio eats", 1, CInt(maxTextLength / 2 - 4)), CInt(maxTextLength / 2 - 4), " ", HorizontalAlignment.Left) & _
                              "{FONT1}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[테스트]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            ' The logo part matches the test variant, and only the 8-column label differs.
            Case "{LOGO고객용}"
                ' The [고객용] label is 5 characters, so the 8-column right-aligned field leaves 3
                ' spaces before it.
                resultValue = "{FONT9}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("fennelio eats", 1, CInt(maxTextLength / 2 - 4)), CInt(maxTextLength / 2 - 4), " ", HorizontalAlignment.Left) & _
                              "{FONT1}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[고객용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            ' This is the store variant of the same logo line.
            Case "{LOGO매장용}"
                ' Each LOGO variant ends with {FONT1} before the label and with {ENTER}, so the
                ' logo font does not carry past the label.
                resultValue = "{FONT9}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("fennelio eats", 1, CInt(maxTextLength / 2 - 4)), CInt(maxTextLength / 2 - 4), " ", HorizontalAlignment.Left) & _
                              "{FONT1}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("[매장용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            ' The label plus the 19-character timestamp comes to 25 characters. It fits widths of
            ' 25 or more, and a narrower line would cut the end of the seconds first.
            Case "{발행일시}"
                ' The time is the local machine time. In a .NET custom format, ':' is the
                ' culture's time separator, so a culture with another separator changes the
                ' printed time. The '-' is literal.
                resultValue = "{FONT1}" & CommonUtil.MaskStyle_C(ModUtil.Mid_C("발행일시: " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), 1, maxTextLength), maxTextLength, " ", HorizontalAlignment.Left) & "{ENTER}"
        End Select

        ' Each case either sets resultValue or appends to it, so the caller always gets a string
        ' back, and a code that matched no case returns "{EMPTY}".
        Return resultValue
    End Function

#End Region

End Class
