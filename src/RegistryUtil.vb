' Reads, writes and deletes values under the fixed ServerInfo key beneath
' HKEY_CURRENT_USER\Software, with a second SetValue_C overload that writes into a named child of
' that key. Each method opens its own handles. Every method except Exists_C creates the key when
' it is missing, so even a read or a delete can leave an empty key behind. Every exception is
' swallowed, so failures show only as False, an empty string or a write that did not happen.
' Handles are closed in Finally blocks, which also run when a Return leaves the Try.
Imports Microsoft.Win32

Public Class RegistryUtil

    ''' <summary>
    ''' The private constructor blocks instantiation, since every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Exists_C(ByVal regName As String) As Boolean

        Dim regKey As RegistryKey = Nothing

        Try
            ' A missing key means no value can exist, so False is returned and nothing is created.
            regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
            If regKey Is Nothing Then
                Return False
            Else
                Dim names() As String = regKey.GetValueNames()
                For Each name As String In names
                    ' Equals is an exact, case-sensitive comparison, so "printcert" does not find
                    ' a value stored as "PrintCert". Any exception while reading falls through to
                    ' the final False.
                    If name.Equals(regName) Then
                        Return True
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
            If Not regKey Is Nothing Then
                regKey.Close()
            End If
        End Try

        Return False
    End Function

    Public Shared Function GetValue_C(ByVal regName As String, ByVal isDecrypt As Boolean, Optional ByVal defaultValue As String = "") As String

        Dim regKey As RegistryKey = Nothing
        Dim parentKey As RegistryKey = Nothing

        Try
            regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
            If regKey Is Nothing Then
                ' If the key is missing, it is created as a child of Software and reopened
                ' writable, so a first read leaves an empty key in place.
                parentKey = Registry.CurrentUser.OpenSubKey("Software\", True)
                If Not parentKey Is Nothing Then
                    parentKey.CreateSubKey("PrintDaemon\ServerInfo\")
                    regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
                End If
            End If

            If Not regKey Is Nothing Then
                ' GetValue returns defaultValue when the name is absent, so a missing value with
                ' defaultValue "x" yields "x". Non-string kinds come back through ToString.
                Return regKey.GetValue(regName, defaultValue).ToString()
            End If
        Catch ex As Exception
        Finally
            If Not regKey Is Nothing Then
                regKey.Close()
            End If

            If Not parentKey Is Nothing Then
                parentKey.Close()
            End If
        End Try

        ' Reached only when the key could neither be opened nor created, or an exception was
        ' thrown; defaultValue is not used on this path.
        Return String.Empty
    End Function

    ' 注意：只是默认Software\PrintDaemon\ServerInfo\目录
    Public Shared Sub SetValue_C(ByVal regName As String, ByVal value As String, ByVal isEncrypt As Boolean, Optional ByVal kind As RegistryValueKind = RegistryValueKind.String)

        Dim regKey As RegistryKey = Nothing
        Dim parentKey As RegistryKey = Nothing

        Try
            regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
            If regKey Is Nothing Then
                parentKey = Registry.CurrentUser.OpenSubKey("Software\", True)
                If Not parentKey Is Nothing Then
                    parentKey.CreateSubKey("PrintDaemon\ServerInfo\")
                    regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
                End If
            End If

            If Not regKey Is Nothing Then
                ' If value cannot be stored as kind, SetValue throws, the exception is swallowed,
                ' and nothing is written.
                regKey.SetValue(regName, value, kind)
            End If
        Catch ex As Exception
        Finally
            If Not regKey Is Nothing Then
                regKey.Close()
            End If

            If Not parentKey Is Nothing Then
                parentKey.Close()
            End If
        End Try

    End Sub

    ' 新增：SetValue()第一个参数指定具体的节点目录，避免冲突
    Public Shared Sub SetValue_C(ByVal regKey As String, ByVal regName As String, ByVal value As String, ByVal isEncrypt As Boolean, Optional ByVal kind As RegistryValueKind = RegistryValueKind.String)

        Dim key As RegistryKey = Nothing
        Dim parentKey As RegistryKey = Nothing

        Try
            ' Targets ServerInfo\<regKey>. If that child is missing, the branches below create
            ' ServerInfo and/or the child before reopening it.
            key = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\" & regKey & "\", True)
            If key Is Nothing Then
                parentKey = Registry.CurrentUser.OpenSubKey("Software\", True)
                If Not parentKey Is Nothing Then
                    ' Software is only probed for existence, and its handle is closed before
                    ' parentKey is reused so it is not left open.
                    parentKey.Close()
                    parentKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
                    If parentKey Is Nothing Then
                        ' ServerInfo is missing, so CreateSubKey returns a writable handle that
                        ' then creates the child. key briefly holds ServerInfo and is closed
                        ' before it is replaced by the child's handle.
                        parentKey = Registry.CurrentUser.CreateSubKey("Software\PrintDaemon\ServerInfo\")
                        key = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
                        If Not key Is Nothing Then
                            parentKey.CreateSubKey(regKey & "\")
                            key.Close()
                            key = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\" & regKey & "\", True)
                        End If
                    Else
                        ' ServerInfo exists, so the child is created through it and opened
                        ' writable; parentKey stays open until Finally.
                        parentKey.CreateSubKey(regKey & "\")
                        key = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\" & regKey & "\", True)
                    End If
                End If
            End If

            If Not key Is Nothing Then
                key.SetValue(regName, value, kind)
            End If
        Catch ex As Exception
        Finally
            If Not key Is Nothing Then key.Close()
            If Not parentKey Is Nothing Then parentKey.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the two named values but keeps the key itself, creating an empty key first if it was
    ''' missing.
    ''' </summary>
    Public Shared Sub DeleteRegistry_C()

        Dim regKey As RegistryKey = Nothing
        Dim parentKey As RegistryKey = Nothing

        Try
            regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
            If regKey Is Nothing Then
                parentKey = Registry.CurrentUser.OpenSubKey("Software\", True)
                If Not parentKey Is Nothing Then
                    parentKey.CreateSubKey("PrintDaemon\ServerInfo\")
                    regKey = Registry.CurrentUser.OpenSubKey("Software\PrintDaemon\ServerInfo\", True)
                End If
            End If

            If Not regKey Is Nothing Then
                ' A name that is absent is skipped, so each value is removed on its own.
                regKey.DeleteValue("PrintCert", False)
                regKey.DeleteValue("PrintSocketPort", False)
            End If
        Catch ex As Exception
        Finally
            If Not regKey Is Nothing Then
                regKey.Close()
            End If

            If Not parentKey Is Nothing Then
                parentKey.Close()
            End If
        End Try

    End Sub

End Class
