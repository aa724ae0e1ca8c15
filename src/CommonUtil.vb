Imports System.Text
Imports System.Threading

''' <summary>
''' Shared helpers for the receipt templates and the printers: defaults for empty values, padding
''' by display columns and ESC/POS command text.
''' </summary>
Public Module CommonUtil

    ''' <summary>
    ''' Nothing or an empty string gives defaultValue; any other value is returned as it is.
    ''' </summary>
    Public Function Nvl_C(ByVal value As String, Optional ByVal defaultValue As String = "") As String
        If String.IsNullOrEmpty(value) Then
            Return defaultValue
        End If
        Return value
    End Function

    ''' <summary>
    ''' A value that is empty or not a whole number gives defaultValue.
    ''' </summary>
    Public Function NvlToInt32_C(ByVal value As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer
        If Integer.TryParse(Nvl_C(value), result) Then
            Return result
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Turns pipe-separated decimal codes into their characters, e.g. "27|33|0" gives ESC ! NUL.
    ''' </summary>
    Public Function DecToChar_C(ByVal codes As String) As String
        Dim result As New StringBuilder
        For Each code As String In codes.Split("|"c)
            result.Append(ChrW(CInt(code)))
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Pads text with padChar to width display columns, counted by the rule of ModUtil.Mid_C (a
    ''' character whose Asc is negative takes two). Text already as wide as width is not cut.
    ''' </summary>
    Public Function MaskStyle_C(ByVal text As String, ByVal width As Integer, ByVal padChar As String, ByVal align As HorizontalAlignment) As String
        text = Nvl_C(text)
        Dim columns As Integer = 0
        For Each c As Char In text
            columns += If(Asc(c) < 0, 2, 1)
        Next
        Dim pad As Integer = Math.Max(width - columns, 0)
        Select Case align
            Case HorizontalAlignment.Right
                Return StrDup(pad, padChar) & text
            Case HorizontalAlignment.Center
                Return StrDup(pad \ 2, padChar) & text & StrDup(pad - pad \ 2, padChar)
            Case Else
                Return text & StrDup(pad, padChar)
        End Select
    End Function

    Public Sub Delay_C(ByVal milliseconds As Integer)
        Thread.Sleep(milliseconds)
    End Sub

    ''' <summary>
    ''' The number of bytes Marshal.StringToCoTaskMemAnsi makes of text, without its terminator:
    ''' the text in the system's ANSI code page.
    ''' </summary>
    Public Function GetByteSize_C(ByVal text As String) As Integer
        Return Encoding.Default.GetByteCount(text)
    End Function

End Module
