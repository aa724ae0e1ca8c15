' Holds template text in a StringBuilder and a case-insensitive table of variable values, and
' produces output by literal text replacement. Text is appended from files or strings, and values
' are injected through the Fetch_C overloads. Each Generate_C overload runs ParseTemplate_C on a
' copy of the template, so the template and the values stay reusable across calls.
Imports System.Collections.Specialized
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO

''' <summary>
''' 系统支持的变量类别有 {var_name}，其中var_name 由 [\da-z_\-]+ 这些字符组成，大小写不敏感
''' 变量之间不能包含任何空格及空白字符
''' </summary>
Public Class SimpleTemplate
    ''' <summary>
    ''' True makes key lookup case-insensitive, so Fetch_C("{Name}", ...) overwrites an earlier
    ''' "{name}".
    ''' </summary>
    Private Variables As New HybridDictionary(True)

    Private Builder As New StringBuilder()

    ''' <summary>
    ''' Lazily matches one placeholder with its braces. No IgnoreCase option is set, so only
    ''' lowercase letters match and "{Name}" is not found.
    ''' </summary>
    Private VariablePattern As New Regex("{[\da-z_\-]+?}", RegexOptions.Compiled)

    Public ReadOnly Property PreparedVariables_C() As String()
        Get
            ' Lists placeholders in template order, braces included and duplicates kept. For
            ' example, "{a}x{b}{a}" gives {"{a}", "{b}", "{a}"}, and an empty template gives a
            ' zero-length array.
            Dim m As MatchCollection = VariablePattern.Matches(Builder.ToString())
            Dim count As Integer = m.Count
            Dim ret As String() = New String(count - 1) {}
            For i As Integer = 0 To count - 1
                ret.SetValue(m.Item(i).ToString(), i)
            Next
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' 一般在程序初始时加载模板
    ''' </summary>
    ''' <param name="filepath">模板文件路径</param>
    Public Function AppendTemplateFromFile_C(ByVal filepath As String) As Boolean
        Try
            Dim sr As StreamReader = New StreamReader(filepath, System.Text.Encoding.Default)
            Dim str As String

            str = sr.ReadLine()
            ' Each line gets a trailing LF, so CRLF files become LF-only and a final LF is added
            ' even if the file lacked one.
            While str IsNot Nothing
                Builder.Append(str)
                Builder.Append(vbLf)
                str = sr.ReadLine()
            End While

            sr.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 添加模板字符串
    ''' </summary>
    ''' <param name="str">模板字符串</param>
    Public Sub AppendTemplateFromString_C(ByVal str As String)
        Builder.Append(str)
    End Sub

    ''' <summary>
    ''' 清除模板
    ''' </summary>
    Public Sub Clear_C()
        ' Clears only the template text; injected variables remain.
        Builder.Remove(0, Builder.Length)
    End Sub

    ''' <summary>
    ''' 批量注入变量
    ''' </summary>
    ''' <param name="dictionary">字典键代表变量名，字典值代表对应的变量值</param>
    Public Sub Fetch_C(ByVal dictionary As IDictionary)
        Dim key As String
        ' The loop variable is String, so each key is converted to String as it is enumerated.
        For Each key In dictionary.Keys
            Fetch_C(key, dictionary(key))
        Next
    End Sub

    ''' <summary>
    ''' 批量注入变量
    ''' </summary>
    ''' <param name="collection">键代表变量名，值代表对应的变量值</param>
    Public Sub Fetch_C(ByVal collection As NameValueCollection)
        Dim str As String
        For Each str In collection.AllKeys
            Fetch_C(str, collection(str))
        Next
    End Sub

    ''' <summary>
    ''' 注入变量
    ''' </summary>
    ''' <param name="variable">变量名</param>
    ''' <param name="val">变量值，一般为String类型，但也可以为其他类型</param>
    Public Sub Fetch_C(ByVal variable As String, ByVal val As Object)
        If Variables.Contains(variable) Then
            Variables(variable) = val
        Else
            Variables.Add(variable, val)
        End If
    End Sub

    ''' <summary>
    ''' 生成模板
    ''' </summary>
    ''' <returns>完整的模板字符串</returns>
    Public Function Generate_C() As String
        ' The stored template keeps its placeholders, so a later Fetch_C shows in the next call.
        Return ParseTemplate_C()
    End Function

    ''' <summary>
    ''' 生成模板，并保存到指定文件
    ''' </summary>
    ''' <param name="filepath">文件路径</param>
    Public Sub Generate_C(ByVal filepath As String)
        ' FileMode.Create overwrites an existing file, and the output uses the system default code
        ' page, the same one used to read template files.
        Dim fs As FileStream = New FileStream(filepath, FileMode.Create)
        Dim tw As StreamWriter = New StreamWriter(fs, Encoding.Default)
        tw.Write(ParseTemplate_C())
        tw.Close()
        fs.Close()
    End Sub

    ''' <summary>
    ''' 生成模板，追加到现有的StringBuilder实例中
    ''' </summary>
    ''' <param name="output">待追加的StringBuilder实例</param>
    Public Sub Generate_C(ByVal output As StringBuilder)
        output.Append(ParseTemplate_C())
    End Sub

    ''' <summary>
    ''' 替换模板中的变量
    ''' </summary>
    Protected Overridable Function ParseTemplate_C() As String
        Dim result As New StringBuilder(Builder.ToString())
        Dim key As String
        For Each key In Variables.Keys
            ' Replacement is literal and case-sensitive, so the key must match the template text
            ' exactly. With "Hi {n}", key "{n}" and value "Bob" give "Hi Bob", while key "n" gives
            ' "Hi {Bob}". A Nothing value throws here, and a value containing another key may be
            ' replaced again by a later key.
            result.Replace(key, Variables(key).ToString)
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' 注销变量
    ''' </summary>
    ''' <param name="variable">变量名</param>
    Public Sub UnFetch_C(ByVal variable As String)
        ' Removing an absent name does nothing.
        If Variables.Contains(variable) Then
            Variables.Remove(variable)
        End If
    End Sub

    ''' <summary>
    ''' 注销所有变量
    ''' </summary>
    Public Sub UnFetchAll_C()
        Variables.Clear()
    End Sub
End Class
