' Appends timestamped lines to daily text logs, one file per day named by a prefix plus the
' yyyyMMdd date. Each writer builds the folder and file path, creates the folder if absent,
' creates or opens the file for appending, formats one line, encodes it with the ks_c_5601-1987
' code page and writes the bytes. WriteStatusLog_C sends one message to two status logs, the one
' under the startup folder first. Each writer catches its own failures.
Imports System
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms

Public Class LogUtil
    ''' <summary>
    ''' Writes to Log\PrintServer&lt;yyyyMMdd&gt;.txt beside the executable. A null or empty message
    ''' writes a dashed separator line instead of a timestamped entry.
    ''' </summary>
    Public Shared Sub WriteLogFile_C(ByVal logData As String)
        Dim fs As FileStream = Nothing
        Dim sw As StringWriter = Nothing
        Dim strData() As Byte
        Dim strLogFullPath As String

        Try
            ' The trailing backslash matters: for a startup path of C:\App this gives C:\App\Log\,
            ' whose GetDirectoryName is C:\App\Log, so the check below creates the Log folder
            ' itself.
            strLogFullPath = Path.Combine(Application.StartupPath, "Log\")
            Dim sFileName As String = "PrintServer" & (System.DateTime.Now.ToString("yyyyMMdd")) & ".txt"
            Dim sLogFullPath As String = strLogFullPath & sFileName

            If Not String.IsNullOrEmpty(strLogFullPath) Then
                If Not Directory.Exists(Path.GetDirectoryName(strLogFullPath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strLogFullPath))
                End If
            End If


            ' The first write of each day creates the file, opened without sharing. Later writes
            ' that day append and let others read and write the file.
            If Not File.Exists(sLogFullPath) Then
                fs = File.Create(sLogFullPath)
            Else
                fs = File.Open(sLogFullPath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            End If

            ' The lock is taken on this call's own stream object and released in Finally before
            ' the stream is closed.
            Monitor.Enter(fs)
            sw = New StringWriter
            If String.IsNullOrEmpty(logData) Then
                sw.WriteLine("------------------------------------------")
            Else
                sw.WriteLine(System.DateTime.Now.ToString("HH:mm:ss") & " => " & logData)
            End If

            sw.Flush()

            ' Korean characters are stored as two bytes each, while ASCII text stays one byte per
            ' character.
            strData = System.Text.Encoding.GetEncoding("ks_c_5601-1987").GetBytes(sw.ToString())
            fs.Write(strData, 0, strData.Length)
            fs.Flush()
        Catch ex As Exception
            ' The exception is discarded, so a denied folder or a locked file loses the entry
            ' without the caller seeing an error.
            ex.ToString()
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

            If fs IsNot Nothing Then
                Monitor.Exit(fs)
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Because each writer catches its own exceptions, a failure in the startup-folder write does
    ''' not stop the local application data write.
    ''' </summary>
    Public Shared Sub WriteStatusLog_C(ByVal logData As String)
        WriteStatusLogStartupPath_C(logData)
        WriteStatusLogLocalAppdata_C(logData)
    End Sub


    ''' <summary>
    ''' Same steps as WriteLogFile_C, but the PrintDaemonStatus prefix sends status entries to a
    ''' separate daily file in the same Log folder.
    ''' </summary>
    Public Shared Sub WriteStatusLogStartupPath_C(ByVal logData As String)
        Dim fs As FileStream = Nothing
        Dim sw As StringWriter = Nothing
        Dim strData() As Byte
        Dim strLogFullPath As String

        Try
            strLogFullPath = Path.Combine(Application.StartupPath, "Log\")
            Dim sFileName As String = "PrintDaemonStatus" & (System.DateTime.Now.ToString("yyyyMMdd")) & ".txt"
            Dim sLogFullPath As String = strLogFullPath & sFileName

            If Not String.IsNullOrEmpty(strLogFullPath) Then
                If Not Directory.Exists(Path.GetDirectoryName(strLogFullPath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strLogFullPath))
                End If
            End If


            If Not File.Exists(sLogFullPath) Then
                fs = File.Create(sLogFullPath)
            Else
                fs = File.Open(sLogFullPath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            End If

            Monitor.Enter(fs)
            sw = New StringWriter
            If String.IsNullOrEmpty(logData) Then
                sw.WriteLine("------------------------------------------")
            Else
                sw.WriteLine(System.DateTime.Now.ToString("HH:mm:ss") & " => " & logData)
            End If

            sw.Flush()

            strData = System.Text.Encoding.GetEncoding("ks_c_5601-1987").GetBytes(sw.ToString())
            fs.Write(strData, 0, strData.Length)
            fs.Flush()
        Catch ex As Exception
            ex.ToString()
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

            If fs IsNot Nothing Then
                Monitor.Exit(fs)
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Sub

    Public Shared Sub WriteStatusLogLocalAppdata_C(ByVal logData As String)
        Dim fs As FileStream = Nothing
        Dim sw As StringWriter = Nothing
        Dim strData() As Byte
        Dim strLogFullPath As String
        Dim appDataPath As String

        Try
            appDataPath = WinUtil.GetSpecialFolderPath(Environment.SpecialFolder.LocalApplicationData)
            ' The base folder is whatever WinUtil.GetSpecialFolderPath returns for
            ' LocalApplicationData. Because this path ends in Log\, GetDirectoryName yields the
            ' Log folder, and CreateDirectory builds any missing CP_PRINT_LOG parent in the same
            ' call.
            strLogFullPath = Path.Combine(appDataPath, "CP_PRINT_LOG\Log\")
            Dim sFileName As String = "PrintDaemonStatus" & (System.DateTime.Now.ToString("yyyyMMdd")) & ".txt"
            Dim sLogFullPath As String = strLogFullPath & sFileName

            If Not String.IsNullOrEmpty(strLogFullPath) Then
                If Not Directory.Exists(Path.GetDirectoryName(strLogFullPath)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strLogFullPath))
                End If
            End If


            If Not File.Exists(sLogFullPath) Then
                fs = File.Create(sLogFullPath)
            Else
                fs = File.Open(sLogFullPath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            End If

            Monitor.Enter(fs)
            sw = New StringWriter
            If String.IsNullOrEmpty(logData) Then
                sw.WriteLine("------------------------------------------")
            Else
                sw.WriteLine(System.DateTime.Now.ToString("HH:mm:ss") & " => " & logData)
            End If

            sw.Flush()

            strData = System.Text.Encoding.GetEncoding("ks_c_5601-1987").GetBytes(sw.ToString())
            fs.Write(strData, 0, strData.Length)
            fs.Flush()
        Catch ex As Exception
            ex.ToString()
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

            If fs IsNot Nothing Then
                Monitor.Exit(fs)
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Sub
End Class
