Imports System.Windows.Forms
Imports System.Text
Imports Newtonsoft.Json

Partial Public Class TemplateClass

#Region "영수증 CODE별 값 구하는 함수 42자 기준"

    '-----------------------------------------------------------------------------
    ' 코드별로 CODE VALUE 생성 함수
    '-----------------------------------------------------------------------------

    '주문번호
    '배달파트너 도착지연
    '노트
    '주류노트
    '상품리스트


    Function ReceiptCodeValue42_C(code As String, orderItems As JsonEntity.OrderItem, fontScale As String, maxTextPerLine As String, Form_no As Integer) As String
        ' Returns the text for one template code. The text carries font and layout markers in
        ' braces, like {FONT1} and {ENTER}, which are resolved later in the pipeline.
        Dim result As String = "{EMPTY}"
        Dim font As String = "{FONT1}"
        '들어온 maxTextPerLine값 정수로 변환
        Dim max_chars_per_line As Integer = NvlToInt32_C(maxTextPerLine, 42)

        ' tempStr, prtStr and buffer are scratch strings for the wrapping loops in the note,
        ' alcohol note and footer cases. Each of those cases clears them before it wraps, and the
        ' footer cases clear them again for every string, so a later string never resumes where an
        ' earlier one stopped.
        Dim tempStr As String = String.Empty
        Dim prtStr As String = String.Empty
        Dim buffer As String = String.Empty

        ' cnt counts the rows emitted for the text being wrapped. It is reset to zero before each
        ' text, and the 10-row cap in every wrapping loop compares against it.
        Dim cnt As Integer = 0

        ' Unknown codes fall through every Case and return the "{EMPTY}" marker unchanged. Cases
        ' that append with += or & instead of assigning keep that marker at the front of their
        ' text.
        Select Case code
            ' {FONTCHECK} reads nothing from orderItems, fontScale or max_chars_per_line and
            ' always builds the same test page. Every sample is cut to 20 characters and padded to
            ' 20 columns, so all rows line up in a 20-column band whatever the configured width
            ' is.
            Case "{FONTCHECK}"
                ' This case appends with +=, so the test page text begins with the "{EMPTY}"
                ' marker.
                result += "{FONT1}기존사용 폰트{ENTER}"
                ' Each row sends the control bytes listed as pipe-separated decimals, then a
                ' sample clipped and padded to 20 columns. The sample label names the setting
                ' under test.
                result += DecToChar_C(Nvl_C("27|33|0")) + MaskStyle_C(Mid_C("폰트1 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' This row and the next four use the second command prefix. Their control strings
                ' recur later in the section, so one setting appears under more than one label and
                ' the printed rows can be compared directly.
                result += DecToChar_C(Nvl_C("29|33|1")) + MaskStyle_C(Mid_C("폰트2 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|16")) + MaskStyle_C(Mid_C("폰트3 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|56")) + MaskStyle_C(Mid_C("폰트4 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|17")) + MaskStyle_C(Mid_C("폰트5 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' The control values repeat the font 2 row two lines up, so the font 2 and font 6
                ' samples go out under the same setting.
                result += DecToChar_C(Nvl_C("29|33|1")) + MaskStyle_C(Mid_C("폰트6 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|2")) + MaskStyle_C(Mid_C("폰트7 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' The last values of this row and the next, 48 and 56, come up again as rows [48]
                ' and [56] of the first sweep below, so each sample can be matched against its
                ' sweep row.
                result += DecToChar_C(Nvl_C("27|33|48")) + MaskStyle_C(Mid_C("폰트8 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|56")) + MaskStyle_C(Mid_C("폰트9 fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' This sample is 21 characters long, so Mid_C keeps the first 20 and drops the
                ' final character. Its control values are the same as row [16] of the first sweep.
                result += DecToChar_C(Nvl_C("27|33|16")) + MaskStyle_C(Mid_C("DoubleH fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' The control values match row [32] of the first sweep, which gives a second
                ' printed sample of the same setting.
                result += DecToChar_C(Nvl_C("27|33|32")) + MaskStyle_C(Mid_C("DoubleW fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' This 25-character sample is cut to its first 20 characters, ending just before
                ' the space ahead of its last word. The control values repeat this section's first
                ' row.
                result += DecToChar_C(Nvl_C("27|33|0")) + MaskStyle_C(Mid_C("FontDefault fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' Both large-font rows reuse the control values of the font 3 row, so the three
                ' samples share a single setting.
                result += DecToChar_C(Nvl_C("29|33|16")) + MaskStyle_C(Mid_C("폰트(크게1) fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|16")) + MaskStyle_C(Mid_C("폰트(크게2) fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' This section steps the last control value from 0 to 99 on the first command so
                ' each setting can be compared on paper.
                result += "{ENTER}{ENTER}{FONT1}확인용 폰트{ENTER}"
                ' Each sweep label is the control value in brackets followed by the sample. "[0]"
                ' gives 17 characters and a two-digit value gives 18, so every sweep row is
                ' shorter than 20 and is padded rather than cut.
                result += DecToChar_C(Nvl_C("27|33|0")) + MaskStyle_C(Mid_C("[0] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|1")) + MaskStyle_C(Mid_C("[1] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|2")) + MaskStyle_C(Mid_C("[2] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|3")) + MaskStyle_C(Mid_C("[3] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|4")) + MaskStyle_C(Mid_C("[4] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|5")) + MaskStyle_C(Mid_C("[5] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|6")) + MaskStyle_C(Mid_C("[6] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|7")) + MaskStyle_C(Mid_C("[7] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|8")) + MaskStyle_C(Mid_C("[8] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|9")) + MaskStyle_C(Mid_C("[9] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|10")) + MaskStyle_C(Mid_C("[10] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|11")) + MaskStyle_C(Mid_C("[11] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|12")) + MaskStyle_C(Mid_C("[12] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|13")) + MaskStyle_C(Mid_C("[13] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|14")) + MaskStyle_C(Mid_C("[14] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|15")) + MaskStyle_C(Mid_C("[15] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' Row 16 sends the same control values as the DoubleH row in the first section.
                result += DecToChar_C(Nvl_C("27|33|16")) + MaskStyle_C(Mid_C("[16] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|17")) + MaskStyle_C(Mid_C("[17] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|18")) + MaskStyle_C(Mid_C("[18] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|19")) + MaskStyle_C(Mid_C("[19] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|20")) + MaskStyle_C(Mid_C("[20] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|21")) + MaskStyle_C(Mid_C("[21] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|22")) + MaskStyle_C(Mid_C("[22] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|23")) + MaskStyle_C(Mid_C("[23] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|24")) + MaskStyle_C(Mid_C("[24] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|25")) + MaskStyle_C(Mid_C("[25] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|26")) + MaskStyle_C(Mid_C("[26] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|27")) + MaskStyle_C(Mid_C("[27] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|28")) + MaskStyle_C(Mid_C("[28] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|29")) + MaskStyle_C(Mid_C("[29] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|30")) + MaskStyle_C(Mid_C("[30] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|31")) + MaskStyle_C(Mid_C("[31] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' Row 32 sends the same control values as the DoubleW row in the first section.
                result += DecToChar_C(Nvl_C("27|33|32")) + MaskStyle_C(Mid_C("[32] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|33")) + MaskStyle_C(Mid_C("[33] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|34")) + MaskStyle_C(Mid_C("[34] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|35")) + MaskStyle_C(Mid_C("[35] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|36")) + MaskStyle_C(Mid_C("[36] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|37")) + MaskStyle_C(Mid_C("[37] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|38")) + MaskStyle_C(Mid_C("[38] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|39")) + MaskStyle_C(Mid_C("[39] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|40")) + MaskStyle_C(Mid_C("[40] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|41")) + MaskStyle_C(Mid_C("[41] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|42")) + MaskStyle_C(Mid_C("[42] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|43")) + MaskStyle_C(Mid_C("[43] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|44")) + MaskStyle_C(Mid_C("[44] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|45")) + MaskStyle_C(Mid_C("[45] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|46")) + MaskStyle_C(Mid_C("[46] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|47")) + MaskStyle_C(Mid_C("[47] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|48")) + MaskStyle_C(Mid_C("[48] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|49")) + MaskStyle_C(Mid_C("[49] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|50")) + MaskStyle_C(Mid_C("[50] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|51")) + MaskStyle_C(Mid_C("[51] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|52")) + MaskStyle_C(Mid_C("[52] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|53")) + MaskStyle_C(Mid_C("[53] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|54")) + MaskStyle_C(Mid_C("[54] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|55")) + MaskStyle_C(Mid_C("[55] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|56")) + MaskStyle_C(Mid_C("[56] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|57")) + MaskStyle_C(Mid_C("[57] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|58")) + MaskStyle_C(Mid_C("[58] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|59")) + MaskStyle_C(Mid_C("[59] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|60")) + MaskStyle_C(Mid_C("[60] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|61")) + MaskStyle_C(Mid_C("[61] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|62")) + MaskStyle_C(Mid_C("[62] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|63")) + MaskStyle_C(Mid_C("[63] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|64")) + MaskStyle_C(Mid_C("[64] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|65")) + MaskStyle_C(Mid_C("[65] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|66")) + MaskStyle_C(Mid_C("[66] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|67")) + MaskStyle_C(Mid_C("[67] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|68")) + MaskStyle_C(Mid_C("[68] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|69")) + MaskStyle_C(Mid_C("[69] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|70")) + MaskStyle_C(Mid_C("[70] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|71")) + MaskStyle_C(Mid_C("[71] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|72")) + MaskStyle_C(Mid_C("[72] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|73")) + MaskStyle_C(Mid_C("[73] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|74")) + MaskStyle_C(Mid_C("[74] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|75")) + MaskStyle_C(Mid_C("[75] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|76")) + MaskStyle_C(Mid_C("[76] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|77")) + MaskStyle_C(Mid_C("[77] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|78")) + MaskStyle_C(Mid_C("[78] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|79")) + MaskStyle_C(Mid_C("[79] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|80")) + MaskStyle_C(Mid_C("[80] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|81")) + MaskStyle_C(Mid_C("[81] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|82")) + MaskStyle_C(Mid_C("[82] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|83")) + MaskStyle_C(Mid_C("[83] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|84")) + MaskStyle_C(Mid_C("[84] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|85")) + MaskStyle_C(Mid_C("[85] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|86")) + MaskStyle_C(Mid_C("[86] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|87")) + MaskStyle_C(Mid_C("[87] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|88")) + MaskStyle_C(Mid_C("[88] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|89")) + MaskStyle_C(Mid_C("[89] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|90")) + MaskStyle_C(Mid_C("[90] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|91")) + MaskStyle_C(Mid_C("[91] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|92")) + MaskStyle_C(Mid_C("[92] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|93")) + MaskStyle_C(Mid_C("[93] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|94")) + MaskStyle_C(Mid_C("[94] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|95")) + MaskStyle_C(Mid_C("[95] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|96")) + MaskStyle_C(Mid_C("[96] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|97")) + MaskStyle_C(Mid_C("[97] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("27|33|98")) + MaskStyle_C(Mid_C("[98] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' The sweep ends at 99. Values from 100 up to the top of a byte's range are not
                ' printed on this page.
                result += DecToChar_C(Nvl_C("27|33|99")) + MaskStyle_C(Mid_C("[99] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                ' Same 0 to 99 sweep, this time using the second command from the first section.
                result += "{ENTER}{ENTER}{FONT1}확인용 폰트2{ENTER}"
                ' Rows 1, 2, 16, 17 and 56 of this sweep repeat control values that the first
                ' section printed under named labels. Those pairs should look the same on paper.
                result += DecToChar_C(Nvl_C("29|33|0")) + MaskStyle_C(Mid_C("[0] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|1")) + MaskStyle_C(Mid_C("[1] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|2")) + MaskStyle_C(Mid_C("[2] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|3")) + MaskStyle_C(Mid_C("[3] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|4")) + MaskStyle_C(Mid_C("[4] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|5")) + MaskStyle_C(Mid_C("[5] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|6")) + MaskStyle_C(Mid_C("[6] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|7")) + MaskStyle_C(Mid_C("[7] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|8")) + MaskStyle_C(Mid_C("[8] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|9")) + MaskStyle_C(Mid_C("[9] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|10")) + MaskStyle_C(Mid_C("[10] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|11")) + MaskStyle_C(Mid_C("[11] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|12")) + MaskStyle_C(Mid_C("[12] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|13")) + MaskStyle_C(Mid_C("[13] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|14")) + MaskStyle_C(Mid_C("[14] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|15")) + MaskStyle_C(Mid_C("[15] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|16")) + MaskStyle_C(Mid_C("[16] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|17")) + MaskStyle_C(Mid_C("[17] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|18")) + MaskStyle_C(Mid_C("[18] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|19")) + MaskStyle_C(Mid_C("[19] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|20")) + MaskStyle_C(Mid_C("[20] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|21")) + MaskStyle_C(Mid_C("[21] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|22")) + MaskStyle_C(Mid_C("[22] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|23")) + MaskStyle_C(Mid_C("[23] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|24")) + MaskStyle_C(Mid_C("[24] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|25")) + MaskStyle_C(Mid_C("[25] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|26")) + MaskStyle_C(Mid_C("[26] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|27")) + MaskStyle_C(Mid_C("[27] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|28")) + MaskStyle_C(Mid_C("[28] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|29")) + MaskStyle_C(Mid_C("[29] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|30")) + MaskStyle_C(Mid_C("[30] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|31")) + MaskStyle_C(Mid_C("[31] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|32")) + MaskStyle_C(Mid_C("[32] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|33")) + MaskStyle_C(Mid_C("[33] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|34")) + MaskStyle_C(Mid_C("[34] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|35")) + MaskStyle_C(Mid_C("[35] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|36")) + MaskStyle_C(Mid_C("[36] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|37")) + MaskStyle_C(Mid_C("[37] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|38")) + MaskStyle_C(Mid_C("[38] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|39")) + MaskStyle_C(Mid_C("[39] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|40")) + MaskStyle_C(Mid_C("[40] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|41")) + MaskStyle_C(Mid_C("[41] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|42")) + MaskStyle_C(Mid_C("[42] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|43")) + MaskStyle_C(Mid_C("[43] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|44")) + MaskStyle_C(Mid_C("[44] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|45")) + MaskStyle_C(Mid_C("[45] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|46")) + MaskStyle_C(Mid_C("[46] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|47")) + MaskStyle_C(Mid_C("[47] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|48")) + MaskStyle_C(Mid_C("[48] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|49")) + MaskStyle_C(Mid_C("[49] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|50")) + MaskStyle_C(Mid_C("[50] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|51")) + MaskStyle_C(Mid_C("[51] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|52")) + MaskStyle_C(Mid_C("[52] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|53")) + MaskStyle_C(Mid_C("[53] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|54")) + MaskStyle_C(Mid_C("[54] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|55")) + MaskStyle_C(Mid_C("[55] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|56")) + MaskStyle_C(Mid_C("[56] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|57")) + MaskStyle_C(Mid_C("[57] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|58")) + MaskStyle_C(Mid_C("[58] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|59")) + MaskStyle_C(Mid_C("[59] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|60")) + MaskStyle_C(Mid_C("[60] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|61")) + MaskStyle_C(Mid_C("[61] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|62")) + MaskStyle_C(Mid_C("[62] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|63")) + MaskStyle_C(Mid_C("[63] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|64")) + MaskStyle_C(Mid_C("[64] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|65")) + MaskStyle_C(Mid_C("[65] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|66")) + MaskStyle_C(Mid_C("[66] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|67")) + MaskStyle_C(Mid_C("[67] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|68")) + MaskStyle_C(Mid_C("[68] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|69")) + MaskStyle_C(Mid_C("[69] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|70")) + MaskStyle_C(Mid_C("[70] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|71")) + MaskStyle_C(Mid_C("[71] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|72")) + MaskStyle_C(Mid_C("[72] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|73")) + MaskStyle_C(Mid_C("[73] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|74")) + MaskStyle_C(Mid_C("[74] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|75")) + MaskStyle_C(Mid_C("[75] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|76")) + MaskStyle_C(Mid_C("[76] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|77")) + MaskStyle_C(Mid_C("[77] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|78")) + MaskStyle_C(Mid_C("[78] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|79")) + MaskStyle_C(Mid_C("[79] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|80")) + MaskStyle_C(Mid_C("[80] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|81")) + MaskStyle_C(Mid_C("[81] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|82")) + MaskStyle_C(Mid_C("[82] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|83")) + MaskStyle_C(Mid_C("[83] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|84")) + MaskStyle_C(Mid_C("[84] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|85")) + MaskStyle_C(Mid_C("[85] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|86")) + MaskStyle_C(Mid_C("[86] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|87")) + MaskStyle_C(Mid_C("[87] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|88")) + MaskStyle_C(Mid_C("[88] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|89")) + MaskStyle_C(Mid_C("[89] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|90")) + MaskStyle_C(Mid_C("[90] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|91")) + MaskStyle_C(Mid_C("[91] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|92")) + MaskStyle_C(Mid_C("[92] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|93")) + MaskStyle_C(Mid_C("[93] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|94")) + MaskStyle_C(Mid_C("[94] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|95")) + MaskStyle_C(Mid_C("[95] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|96")) + MaskStyle_C(Mid_C("[96] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|97")) + MaskStyle_C(Mid_C("[97] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|98")) + MaskStyle_C(Mid_C("[98] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
                result += DecToChar_C(Nvl_C("29|33|99")) + MaskStyle_C(Mid_C("[99] fennelio eats", 1, 20), 20, " ", HorizontalAlignment.Left) + "{ENTER}"
            ' {LOGOTEXT} appends no {ENTER}, so the next code's text continues on the same line.
            ' The LOGO cases further down each end with one. At width 32 the logo area is CInt(16)
            ' = 16 columns.
            Case "{LOGOTEXT}" '로고 테스트
                ' The logo text is clipped and padded to half the line width, for example 21
                ' columns at 42.
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, CInt(max_chars_per_line / 2)), CInt(max_chars_per_line / 2), " ", HorizontalAlignment.Left)
            ' An abbrOrderId longer than the half width loses its tail to Mid_C before it is
            ' centered; at width 42 only the first 21 characters survive. No {ENTER} is appended,
            ' so any line break must come from the template.
            Case "{주문번호}"   '42,32  
                ' The order number gets half the line width in {FONT5}. CInt rounds half to even,
                ' so 42 gives 21 columns, 32 gives 16, and an odd width such as 45 gives 22.
                result = "{FONT5}" & MaskStyle_C(Mid_C(orderItems.abbrOrderId, 1, CInt(max_chars_per_line / 2)), CInt(max_chars_per_line / 2), " ", HorizontalAlignment.Center)
            ' The delay case ignores fontScale. Its label is always in {FONT1} and its value
            ' always in {FONT5}. With a value present, no {ENTER} is added after the value.
            Case "{도착지연}"   '32,42
                ' VB string equality treats Nothing as "", so a missing tpt also yields a lone
                ' {ENTER}.
                If orderItems.tpt = "" Then
                    ' A bare {ENTER} replaces the {EMPTY} marker. This code therefore always
                    ' returns a line break, even when there is no delay to report.
                    result = "{ENTER}"
                Else
                    ' The label is always centered in 42 columns, whatever max_chars_per_line is.
                    ' The delay value below it uses half the line width in {FONT5}.
                    result = "{FONT1}" & MaskStyle_C("배달파트너 도착 지연", 42, " ", HorizontalAlignment.Center) & "{FONT5}" & MaskStyle_C(Mid_C(orderItems.tpt, 1, CInt(max_chars_per_line / 2)), CInt(max_chars_per_line / 2), " ", HorizontalAlignment.Center)
                End If
            ' The note and alcohol note cases share one shape. They pick a font from fontScale,
            ' wrap the trimmed text into centered rows of max_chars_per_line, and close with
            ' {FONT1}. A change to one usually needs the same change in the other.
            Case "{노트}"    '32,42                                            
                ' fontScale "1", "2" and "3" pick successively different note fonts. Any other
                ' value, including an empty one, falls back to {FONT2}.
                If fontScale = "1" Then
                    ' Scale "1" maps to {FONT6}. This fontScale-to-font mapping is the same in
                    ' both note cases and differs from the mapping used for the totals further
                    ' down.
                    font = "{FONT6}"
                ElseIf fontScale = "2" Then
                    font = "{FONTD}"
                ElseIf fontScale = "3" Then
                    font = "{FONTH}"
                Else
                    font = "{FONT2}"  ' 기본값 역대급 작게
                End If

                ' The font marker replaces result instead of being appended to it. The note output
                ' therefore never carries the leading {EMPTY} marker.
                result = font

                tempStr = ""
                prtStr = ""
                ' VB Trim returns an empty string for Nothing, so a missing note skips the loop.
                ' Only the font code and {FONT1} are emitted.
                buffer = Trim(orderItems.note)
                ' Because cnt starts at zero for this note, the cap counts only the rows of this
                ' note.
                cnt = 0
                ' An exception in the loop is swallowed. Rows built so far are kept, and the
                ' closing {FONT1} is still appended.
                Try
                    ' Wraps the trimmed note into centered rows. Each pass slices up to
                    ' max_chars_per_line characters and then advances the buffer by the
                    ' right-trimmed row length. Trailing spaces in a slice are left in the buffer,
                    ' so they lead the next row.
                    While buffer.Length > 0
                        ' Caps the note at 10 rows, and anything beyond is dropped without notice.
                        ' At width 42 only the first 420 or so characters print. The cap also ends
                        ' the loop if a slice trims to nothing and the buffer stops shrinking.
                        If (cnt = 10) Then
                            ' Leaving here does not clear the buffer. Whatever text remains is
                            ' simply not printed, and the closing {FONT1} is still added after the
                            ' loop.
                            Exit While
                        End If


                        ' tempStr holds the padded row and prtStr the same row right-trimmed. Only
                        ' prtStr's length decides how far the buffer moves.
                        tempStr = MaskStyle_C(Mid_C(buffer, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Center)
                        ' RTrim removes only trailing spaces. The left padding that centering adds
                        ' stays in prtStr, so its length is the padding plus the characters taken
                        ' from the buffer, and this is what makes the Else branch below possible.
                        prtStr = RTrim(tempStr)
                        ' A final slice shorter than the width picks up centering spaces, which
                        ' can make prtStr longer than what is left in the buffer. The Else clears
                        ' the buffer in that case. Example at width 42: a 50-character note prints
                        ' 42 characters, then 8 remain. That last row is centered, so prtStr is
                        ' longer than 8 and the buffer is emptied.
                        If buffer.Length >= prtStr.Length Then
                            ' For a full-width slice with no trailing spaces, prtStr is exactly
                            ' max_chars_per_line long. Substring then drops exactly the characters
                            ' just printed; at width 42 that is 42.
                            buffer = buffer.Substring(prtStr.Length)
                        Else
                            ' This branch runs when centering padding makes prtStr longer than
                            ' what is left. That needs a slice shorter than the width, which means
                            ' the whole remaining buffer was taken. Clearing it ends the loop
                            ' after the current row.
                            buffer = "" ' 또는 적절한 예외 처리
                        End If

                        ' tempStr is already width-padded, so this re-padding prints the same row
                        ' at full width before the line break.
                        result = result & MaskStyle_C(Mid_C(tempStr, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Center) + "{ENTER}"
                        ' cnt rises once per emitted row. Rows are printed while cnt runs from 0
                        ' to 9, and the pass that sees cnt = 10 exits, so exactly ten rows is the
                        ' maximum.
                        cnt = cnt + 1
                        If Trim(orderItems.note).IndexOf(tempStr) < 0 Then
                            tempStr = prtStr
                        End If
                    End While
                Catch ex As Exception

                End Try
                ' Restores the base font after the scaled note, so the codes that follow do not
                ' print in the note's size.
                result = result & "{FONT1}"
            ' The alcohol note reads alcoholNote and uses the same fontScale mapping as the note:
            ' "1", "2" and "3" pick three different fonts, and anything else, including Nothing,
            ' falls to {FONT2}.
            Case "{주류노트}"    '32,42
                If fontScale = "1" Then
                    font = "{FONT6}"
                ElseIf fontScale = "2" Then
                    font = "{FONTD}"
                ElseIf fontScale = "3" Then
                    font = "{FONTH}"
                Else
                    font = "{FONT2}"  ' 기본값 역대급 작게
                End If
                ' As in the note case, the font marker replaces the initial value, so this code
                ' never begins with {EMPTY}.
                result = font

                tempStr = ""
                prtStr = ""
                ' VB Trim strips only space characters at both ends. Leading spaces in the stored
                ' text therefore never indent the first row, but tabs or line breaks are kept and
                ' counted as characters.
                buffer = Trim(orderItems.alcoholNote)
                cnt = 0
                Try
                    While buffer.Length > 0
                        If (cnt = 10) Then
                            Exit While
                        End If


                        ' Same centered wrapping and 10-row cap as the note. An empty or missing
                        ' alcohol note emits only the font code followed by {FONT1}.
                        tempStr = MaskStyle_C(Mid_C(buffer, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Center)
                        prtStr = RTrim(tempStr)
                        ' The advance rule matches the note case. The buffer moves by the
                        ' right-trimmed row length, or it is emptied once centering padding makes
                        ' that length larger than what remains.
                        If buffer.Length >= prtStr.Length Then
                            buffer = buffer.Substring(prtStr.Length)
                        Else
                            buffer = "" ' 또는 적절한 예외 처리
                        End If
                        ' Every row, including the last, ends with its own {ENTER}. The {FONT1}
                        ' added after the loop therefore lands at the start of the next line, not
                        ' on the last note row.
                        result = result & MaskStyle_C(Mid_C(tempStr, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Center) + "{ENTER}"
                        cnt = cnt + 1
                    End While
                Catch ex As Exception

                End Try
                result = result & "{FONT1}"
            ' The header is plain text, with no font marker and no {ENTER}. It prints in whatever
            ' font is active and shares its line with the next code's output.
            Case "{상품리스트헤더}"     '32,42
                ' The spacing in each literal sets where the quantity and amount headings fall for
                ' that line width. Widths other than 42, 46 and 48 get the narrowest layout.
                Select Case max_chars_per_line
                    Case 42
                        ' The four literals differ only in the run of spaces after the menu
                        ' heading. The gap between the quantity and amount headings is the same in
                        ' all of them, so those two headings move right together as the line gets
                        ' wider.
                        result = "메뉴                         수량     금액"
                    Case 46
                        result = "메뉴                             수량     금액"
                    Case 48
                        result = "메뉴                               수량     금액"
                    Case Else
                        ' Any width not listed, including 32, uses this shortest literal. There is
                        ' no scaling, so a new width needs its own Case to get its own spacing.
                        result = "메뉴                       수량     금액"
                End Select
            Case "{상품리스트}" '32,42
                ' Form_no 2 selects the alternate item-list layout, and every other number uses
                ' the standard one. Both receive a fixed 42 plus the raw maxTextPerLine string.
                Select Case Form_no
                    Case 2
                        ' The alternate layout receives fontScale and the raw width string. Font
                        ' and width handling for the item rows live inside ProductListString_C2,
                        ' not in max_chars_per_line here.
                        result = ProductListString_C2(42, orderItems.items, fontScale, maxTextPerLine)
                    Case Else
                        ' Every Form_no other than 2 lands here, including 0, 1, values above 2
                        ' and negatives.
                        result = ProductListString_C(42, orderItems.items, fontScale, maxTextPerLine)
                End Select
            Case "{주문금액}"   '32,42
                ' Only the first price item named exactly "주문금액" is used. Any later duplicates are
                ' ignored.
                For Each priceItem As JsonEntity.PriceItems In orderItems.priceItems
                    ' Equals is an ordinal, case-sensitive comparison of the whole name, so a name
                    ' with extra spaces or a different spelling does not match. If priceItems or
                    ' an item's name is Nothing, the For Each or Equals throws, and no Try in this
                    ' case catches it.
                    If priceItem.name.Equals("주문금액") Then
                        ' Ten columns go to the label and the rest to the right-aligned price. At
                        ' width 42 that is 10 + 32 columns, and at 32 it is 10 + 22.
                        result = MaskStyle_C(Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(priceItem.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next
                ' The trailing {ENTER} is added only when a matching item was found. With no
                ' match, "{EMPTY}" comes back with no line break.
                If Not result.Equals("{EMPTY}") Then
                    ' The check works because a matched row always holds a 10-column label
                    ' followed by the price columns and is never the bare marker. An assigned
                    ' result therefore always differs from "{EMPTY}".
                    result = result & "{ENTER}"
                End If
            ' The discount line uses the same lookup and layout as the order amount and is keyed
            ' on its own literal name.
            Case "{할인금액}"   '32,42
                For Each priceItem As JsonEntity.PriceItems In orderItems.priceItems
                    If priceItem.name.Equals("할인금액") Then
                        ' At width 32 the label takes 10 columns and the price is right aligned in
                        ' 22. A price string longer than 22 characters keeps only its first 22,
                        ' because Mid_C starts at position 1.
                        result = MaskStyle_C(Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(priceItem.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next
                If Not result.Equals("{EMPTY}") Then
                    result = result & "{ENTER}"
                End If
            ' This is the same single-item lookup for a third literal name. A price list without
            ' that entry leaves this code as the bare {EMPTY} marker with no line break.
            Case "{쿠팡캐시}"   '32,42
                For Each priceItem As JsonEntity.PriceItems In orderItems.priceItems
                    If priceItem.name.Equals("쿠팡캐시") Then
                        result = MaskStyle_C(Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(priceItem.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next
                If Not result.Equals("{EMPTY}") Then
                    result = result & "{ENTER}"
                End If
            ' The four single-item price cases differ only in the name literal they match, so a
            ' new price code can be modelled on any of them.
            Case "{배달비}"    '32,42

                For Each priceItem As JsonEntity.PriceItems In orderItems.priceItems
                    If priceItem.name.Equals("배달비") Then
                        ' At width 42 the price occupies columns 11 to 42, so every matched price
                        ' line ends at the right margin.
                        result = MaskStyle_C(Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(priceItem.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
                        Exit For
                    End If
                Next
                If Not result.Equals("{EMPTY}") Then
                    result = result & "{ENTER}"
                End If
            ' Unlike the single-item price codes, this case appends to the initial value, so the
            ' output starts with "{EMPTY}".
            Case "{가격정보}"
                ' Prints every price item in list order, with no name filter and no deduplication.
                ' An empty list returns just "{EMPTY}".
                For Each priceItem As JsonEntity.PriceItems In orderItems.priceItems
                    ' Each row uses the same 10-plus-remainder layout as the single-item codes but
                    ' checks no name. Duplicate entries and zero amounts print in list order as
                    ' they arrive.
                    result = result & MaskStyle_C(Mid_C(priceItem.name, 1, 10), 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(priceItem.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
                    ' Each price row gets its own {ENTER}, so a list of n items yields n line
                    ' breaks after the leading marker.
                    result = result & "{ENTER}"
                Next
            ' The customer total comes from totalAmount.customer, not from priceItems. No Try
            ' surrounds this case, so a missing totalAmount or customer object throws a
            ' NullReferenceException out of this method.
            Case "{결제금액}"   '32,42
                ' For totals, scale "2" maps to {FONT1}, and scale "3" uses the same {FONT2} as
                ' the default.
                If fontScale = "1" Then
                    ' Scale "1" maps to {FONT6}, the same as in the note cases. Scales "2" and "3"
                    ' diverge from the note mapping and select smaller or default fonts here.
                    font = "{FONT6}"
                ElseIf fontScale = "2" Then
                    font = "{FONT1}"
                ElseIf fontScale = "3" Then
                    font = "{FONT2}"
                Else
                    font = "{FONT2}"  ' 기본값 역대급 작게
                End If
                ' The name is padded to 10 columns without a Mid_C clip; only the price is clipped
                ' to the remaining width.
                result = font & MaskStyle_C(orderItems.totalAmount.customer.name, 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(orderItems.totalAmount.customer.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)
            ' The store total matches the customer total except that it reads totalAmount.store.
            ' The same null behaviour applies: a missing store object throws straight to the
            ' caller.
            Case "{결제금액매장}"   '32,42
                If fontScale = "1" Then
                    font = "{FONT6}"
                ElseIf fontScale = "2" Then
                    font = "{FONT1}"
                ElseIf fontScale = "3" Then
                    font = "{FONT2}"
                Else
                    font = "{FONT2}"  ' 기본값 역대급 작게
                End If
                ' Neither total case appends {ENTER}. The next code's output continues on the same
                ' line unless the template supplies a break.
                result = font & MaskStyle_C(orderItems.totalAmount.store.name, 10, " ", HorizontalAlignment.Left) & MaskStyle_C(Mid_C(orderItems.totalAmount.store.price, 1, max_chars_per_line - 10), max_chars_per_line - 10, " ", HorizontalAlignment.Right)

            ' The rows are appended to the initial value, so the footer text starts with
            ' "{EMPTY}". An empty footer list returns only that marker.
            Case "{풋터}"    '32,42
                ' Each footer string is wrapped on its own, left aligned, with up to 10 rows per
                ' string. Left alignment adds no leading padding, so the buffer advances by
                ' exactly the characters printed. A 50-character line at width 42 prints 42
                ' characters, then 8.
                For Each footerInfoString As String In orderItems.footerInfo.customer
                    ' Resetting at the top of each footer string gives every string its own buffer
                    ' and its own 10-row count. One long string cannot use up the rows of the
                    ' strings after it.
                    tempStr = ""
                    prtStr = ""
                    ' A footer string that is Nothing or only spaces trims to empty and adds no
                    ' rows at all, not even a blank line.
                    buffer = Trim(footerInfoString)
                    cnt = 0
                    ' The Try sits inside the For Each. An error while wrapping one string loses
                    ' the rest of that string, but the next string is still processed. An error
                    ' from the list itself, such as a Nothing footerInfo or customer list, is
                    ' raised outside the Try and propagates.
                    Try
                        While buffer.Length > 0
                            If (cnt = 10) Then
                                Exit While
                            End If


                            ' With left alignment, a short slice is padded only on the right, and
                            ' RTrim removes that padding again. prtStr is never longer than the
                            ' slice taken from the buffer.
                            tempStr = MaskStyle_C(Mid_C(buffer, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Left)
                            prtStr = RTrim(tempStr)

                            ' 문자열 수정: 접근 전에 유효 길이 확인
                            If buffer.Length >= prtStr.Length Then
                                ' With left alignment this is the normal path. An 8-character
                                ' remainder gives an 8-character prtStr, and Substring(8) leaves
                                ' an empty buffer, which ends the loop.
                                buffer = buffer.Substring(prtStr.Length)
                            Else
                                buffer = "" ' 또는 적절한 예외 처리
                            End If
                            ' Each footer row is padded to the full width before its {ENTER}. Rows
                            ' from consecutive strings follow one another with no blank line
                            ' between them.
                            result = result & MaskStyle_C(Mid_C(tempStr, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Left) + "{ENTER}"
                            cnt = cnt + 1
                        End While
                    Catch ex As Exception

                    End Try
                Next
            Case "{풋터매장}"    '32,42
                ' Same wrapping as the customer footer, applied to the store footer strings.
                For Each footerInfoString As String In orderItems.footerInfo.store
                    tempStr = ""
                    prtStr = ""
                    buffer = Trim(footerInfoString)
                    cnt = 0
                    Try
                        While buffer.Length > 0
                            If (cnt = 10) Then
                                Exit While
                            End If


                            tempStr = MaskStyle_C(Mid_C(buffer, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Left)
                            prtStr = RTrim(tempStr)

                            ' 문자열 수정: 접근 전에 유효 길이 확인
                            If buffer.Length >= prtStr.Length Then
                                buffer = buffer.Substring(prtStr.Length)
                            Else
                                buffer = "" ' 또는 적절한 예외 처리
                            End If
                            result = result & MaskStyle_C(Mid_C(tempStr, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Left) + "{ENTER}"
                            cnt = cnt + 1
                        End While
                    Catch ex As Exception

                    End Try
                Next
            ' Both branches of the CS block append to result instead of replacing it, so the block
            ' always starts with the {EMPTY} marker and then an {ENTER}. The branch is chosen by
            ' whether csInfoWithQrCode has content after Nvl_C.
            Case "{CS정보}"
                ' Without QR content, only csInfo prints, centered in {FONT2}, and the font is set
                ' back to {FONT1} afterwards.
                If Nvl_C(orderItems.csInfoWithQrCode, "") = "" Then
                    ' csInfo is cut to one line of max_chars_per_line and centered. Longer text
                    ' loses its tail; it is not wrapped the way the note is.
                    result = result & "{ENTER}" & "{FONT2}" & MaskStyle_C(Mid_C(orderItems.csInfo, 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Center) + "{ENTER}{FONT1}"
                Else
                    ' col_cnt is at least 1, because Split returns the whole string as one element
                    ' when no carriage return is present.
                    Dim col_cnt As Integer

                    Dim col_idx As Integer
                    ' The QR text is split on carriage returns. Segment 0 becomes the QR code, and
                    ' each later segment prints as a centered text line.
                    col_cnt = orderItems.csInfoWithQrCode.Split(ControlChars.Cr).Length
                    For col_idx = 0 To col_cnt - 1
                        ' Only the first segment is treated as QR content. A tag inside a later
                        ' segment is printed as plain text because only segment 0 has the tags
                        ' stripped.
                        If col_idx = 0 Then
                            ' The eats-qr-code tags are stripped before the payload is turned into
                            ' printer command bytes. Those bytes are decoded as ISO-8859-1, one
                            ' character per byte, so they travel unchanged through the string
                            ' template. No {ENTER}
                            ' follows the QR command itself; the leading {ENTER} puts it on a
                            ' fresh line.
                            result = result & "{ENTER}" & "{CENTER}" & Encoding.GetEncoding("ISO-8859-1").GetString(GenerateQRCommand(orderItems.csInfoWithQrCode.Split(ControlChars.Cr)(col_idx).Replace("<eats-qr-code>", "").Replace("</eats-qr-code>", "")))
                        Else
                            ' Later segments are not trimmed. With CR LF line endings, each
                            ' segment after the first begins with the line feed left over from the
                            ' split.
                            result = result & "{CENTER}" & orderItems.csInfoWithQrCode.Split(ControlChars.Cr)(col_idx) + "{ENTER}"
                        End If
                    Next
                End If
            ' Both copy tags are right aligned to max_chars_per_line and carry no font marker and
            ' no {ENTER}, so they share their line with whatever follows.
            Case "{고객용}"
                ' The tag is clipped to 42 characters but padded to the actual line width, so it
                ' sits at the right edge.
                result = MaskStyle_C(Mid_C("[고객용]", 1, 42), max_chars_per_line, " ", HorizontalAlignment.Right)
            Case "{매장용}"
                result = MaskStyle_C(Mid_C("[매장용]", 1, 42), max_chars_per_line, " ", HorizontalAlignment.Right)
            Case "{LOGO테스트}" '로고 테스트
                ' The logo is given half the width minus 4, and an 8-column tag follows in
                ' {FONT1}. At width 42 that is CInt(42 / 2 - 4) = 17 columns for the logo.
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, CInt(max_chars_per_line / 2 - 4)), CInt(max_chars_per_line / 2 - 4), " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[테스트]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            ' The customer and store logo lines differ from the test line only in the tag text.
            ' Each is the logo in {FONT9} plus an 8-column tag in {FONT1}, ending with {ENTER}.
            Case "{LOGO고객용}" '로고 고객용
                ' At width 32, CInt(32 / 2 - 4) = 12, so the logo area is 12 columns. At width 45,
                ' 22.5 - 4 = 18.5 rounds to even, giving 18.
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, CInt(max_chars_per_line / 2 - 4)), CInt(max_chars_per_line / 2 - 4), " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[고객용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            Case "{LOGO매장용}" '로고 매장용
                result = "{FONT9}" & MaskStyle_C(Mid_C("fennelio eats", 1, CInt(max_chars_per_line / 2 - 4)), CInt(max_chars_per_line / 2 - 4), " ", HorizontalAlignment.Left) & "{FONT1}" & MaskStyle_C(Mid_C("[매장용]", 1, 8), 8, " ", HorizontalAlignment.Right) & "{ENTER}"
            ' The ':' characters in the custom format are replaced by the current culture's time
            ' separator. The stamp's exact characters can therefore change with the machine's
            ' regional settings.
            Case "{발행일시}"
                ' Uses the local clock in 24-hour form at the moment of rendering, not the order
                ' time. The label and stamp come to 25 characters, so they fit any width from 25
                ' up without being clipped.
                result = "{FONT1}" & MaskStyle_C(Mid_C("발행일시: " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), 1, max_chars_per_line), max_chars_per_line, " ", HorizontalAlignment.Left) & "{ENTER}"
        End Select
        ' Only the cases that assign result outright give text without the marker. The appending
        ' cases and any unmatched code return text that starts with "{EMPTY}", so a caller must
        ' handle that marker in both positions.
        Return result
    End Function



#End Region

End Class
