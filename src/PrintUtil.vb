Imports System.IO.Ports
Imports System.Text

''' <summary>
''' Prints on an ESC/POS receipt printer, over a serial port or through an installed printer's
''' driver. The receipt text from TemplateClass.BillFormCreate_C carries command codes such as
''' {ENTER} and {FONT1}; each is turned into its ESC/POS bytes before the text is sent.
''' </summary>
Public Class PrintUtil

    Public LineCount_C As Integer = 40
    Public IsPrinterReady As Boolean = False
    ''' <summary>
    ''' POS58 or POS80, as the printer reports it to PrinterCheck_C: the printerType values.
    ''' </summary>
    Public PrintPaperType As String = String.Empty

    Private comPort As SerialPort
    Private commandList As New Dictionary(Of String, String)

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return comPort IsNot Nothing AndAlso comPort.IsOpen
        End Get
    End Property

    Public Sub PrintCommandInit_C()
        commandList.Clear()
        commandList.Add("{INIT}", DecToChar_C("27|64"))
        commandList.Add("{ENTER}", DecToChar_C("10"))
        commandList.Add("{LEFT}", DecToChar_C("27|97|0"))
        commandList.Add("{CENTER}", DecToChar_C("27|97|1"))
        commandList.Add("{LINE1}", StrDup(LineCount_C, "-"))
        commandList.Add("{CUTTING}", DecToChar_C("29|86|1"))
        commandList.Add("{EMPTY}", String.Empty)
        ' The fonts are the prefixes of the FONTCHECK page: {FONT1} to {FONT9} its rows 폰트1 to
        ' 폰트9, {FONTD} the DoubleW row, {FONTH} the DoubleH row and {FONT10} 폰트(크게1).
        commandList.Add("{FONT1}", DecToChar_C("27|33|0"))
        commandList.Add("{FONT2}", DecToChar_C("29|33|1"))
        commandList.Add("{FONT3}", DecToChar_C("29|33|16"))
        commandList.Add("{FONT4}", DecToChar_C("29|33|56"))
        commandList.Add("{FONT5}", DecToChar_C("29|33|17"))
        commandList.Add("{FONT6}", DecToChar_C("29|33|1"))
        commandList.Add("{FONT7}", DecToChar_C("29|33|2"))
        commandList.Add("{FONT8}", DecToChar_C("27|33|48"))
        commandList.Add("{FONT9}", DecToChar_C("27|33|56"))
        commandList.Add("{FONT10}", DecToChar_C("29|33|16"))
        commandList.Add("{FONTD}", DecToChar_C("27|33|32"))
        commandList.Add("{FONTH}", DecToChar_C("27|33|16"))
    End Sub

    Public Function ComOpen_C(ByVal portName As String, ByVal baudRate As Integer) As Boolean
        Try
            comPort = New SerialPort(portName, baudRate)
            comPort.ReadTimeout = 500
            comPort.Open()
            Return True
        Catch ex As Exception
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
            Return False
        End Try
    End Function

    Public Sub ComClose_C()
        If IsOpen Then
            comPort.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes the receipt to the open port in code page 949, so that Hangul prints. A GS ( k
    ''' command (the QR code), whose pL pH count the bytes after them, goes as TemplateClass carries
    ''' it: one byte per character.
    ''' </summary>
    Public Sub PrintBill_C(ByVal template As String)
        Dim text As String = CommandText_C(template)
        Dim ks As Encoding = Encoding.GetEncoding("ks_c_5601-1987")
        Dim latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")
        Dim data As New List(Of Byte)
        Dim start As Integer = 0
        Dim command As Integer = text.IndexOf(ChrW(29) & "(k", StringComparison.Ordinal)
        While command > -1 AndAlso command + 4 < text.Length
            data.AddRange(ks.GetBytes(text.Substring(start, command - start)))
            start = Math.Min(command + 5 + AscW(text(command + 3)) + AscW(text(command + 4)) * 256, text.Length)
            data.AddRange(latin1.GetBytes(text.Substring(command, start - command)))
            command = text.IndexOf(ChrW(29) & "(k", start, StringComparison.Ordinal)
        End While
        data.AddRange(ks.GetBytes(text.Substring(start)))
        comPort.Write(data.ToArray(), 0, data.Count)
    End Sub

    Public Function PrintDriveBill_C(ByVal printerName As String, ByVal template As String) As Boolean
        Return RawPrinterUtil.SendStringToPrinter_C(printerName, CommandText_C(template))
    End Function

    ''' <summary>
    ''' Asks the open port for the real-time status (DLE EOT 1) and then the printer's ID (GS I 1),
    ''' waiting at most ReadTimeout for each answer. An online printer answers a status byte with
    ''' bits 1 and 4 set and bit 3 (offline) clear; an ID of 58 is a 58 mm printer, any other 80 mm.
    ''' </summary>
    Public Sub PrinterCheck_C()
        IsPrinterReady = False
        PrintPaperType = String.Empty
        Try
            comPort.DiscardInBuffer()
            comPort.Write(DecToChar_C("16|4|1"))
            IsPrinterReady = (comPort.ReadByte() And &H9A) = &H12
            If IsPrinterReady Then
                comPort.Write(DecToChar_C("29|73|1"))
                PrintPaperType = If(comPort.ReadByte() = 58, "POS58", "POS80")
            End If
        Catch ex As Exception
            LogUtil.WriteStatusLog_C("[POS PrintDaemon] error - " & ex.ToString())
        End Try
    End Sub

    Private Function CommandText_C(ByVal template As String) As String
        Dim text As New StringBuilder(template)
        For Each command As KeyValuePair(Of String, String) In commandList
            text.Replace(command.Key, command.Value)
        Next
        Return text.ToString()
    End Function

End Class
