Imports System.IO

''' <summary>
''' 使用winspool.drv中的相关API实现原始数据直接传送到打印机
''' 注意：这种方式使用Printer Bin - Win打印机或Lpt打印机优先；USB不一定行
''' </summary>
Public Class RawPrinterUtil

    ' 发送二进制类型的数据到打印机 (直接调用以下两个方法中的任何一个都可以）
    ' szPrinterName-目标打印机名称；pBytes-需要发送的二进制类型的数据；dwCount-需要发送的二进制类型的数据大小
    Public Shared Function SendBytesToPrinter_C(ByVal szPrinterName As String, ByVal pBytes As IntPtr, ByVal dwCount As Int32) As Boolean
        ' "RAW" makes the spooler pass the bytes to the printer without driver rendering; level 1
        ' in StartDocPrinter_C expects this three-field DOC_INFO_1 layout, and a Nothing
        ' pOutputFile sends the job to the printer's port.
        Dim pDI As New WinUtil.DOCINFOW_C
        Dim dwError, dwWritten As Int32
        Dim hPrinter As IntPtr
        Dim dwResult As Boolean

        ' Stays False unless WritePrinter_C itself reports success; a failed open, document start
        ' or page start leaves it False.
        dwResult = False
        pDI.pDocName = "PRINT DOCUMENT"
        pDI.pOutputFile = Nothing
        pDI.pDataType = "RAW"

        '- Open a handle to the printer
        If (WinUtil.OpenPrinter_C(szPrinterName, hPrinter, IntPtr.Zero)) Then
            '- Start a document
            If (WinUtil.StartDocPrinter_C(hPrinter, 1, pDI)) Then
                '- Start a page
                If (WinUtil.StartPagePrinter_C(hPrinter)) Then
                    '- Write the data to the printer
                    dwResult = WinUtil.WritePrinter_C(hPrinter, pBytes, dwCount, dwWritten)
                    ' Each End call runs only when its Start call succeeded, and ClosePrinter_C
                    ' runs whenever OpenPrinter_C returned a handle, so the nesting must stay
                    ' paired.
                    WinUtil.EndPagePrinter_C(hPrinter)
                End If

                '- End the document
                WinUtil.EndDocPrinter_C(hPrinter)
            End If
            '- Close the printer handle
            WinUtil.ClosePrinter_C(hPrinter)
        End If

        ' 如果打印机脱机或出错捕获其代码，但不给用户任何提示
        If Not dwResult Then dwError = Runtime.InteropServices.Marshal.GetLastWin32Error()
        Return dwResult
    End Function

    ' 发送文件到打印机或特定端口 (直接调用以下两个方法中的任何一个都可以；或发送文本，打印机不一定正常工作)
    ' szPrinterName-目标打印机名称；szFileName-需要发送的文件全路径名
    Public Shared Function SendFileToPrinter_C(ByVal szPrinterName As String, ByVal szFileName As String) As Boolean
        ' Open the file.
        Dim fs As New FileStream(szFileName, FileMode.Open)
        ' Create a BinaryReader on the file.
        Dim br As New BinaryReader(fs)
        ' The array that receives the file's contents.
        Dim bytes As Byte()
        ' Destination address.
        Dim unmanagedBytes As IntPtr = Runtime.InteropServices.Marshal.AllocCoTaskMem(CType(fs.Length, Int32))

        ' Read the contents of the file into the array.
        bytes = br.ReadBytes(CType(fs.Length, Int32))

        ' Copy data from managed memory to unmanaged memory.
        Runtime.InteropServices.Marshal.Copy(bytes, 0, unmanagedBytes, CType(fs.Length, Int32))
        Dim dwResult As Boolean
        ' The CType conversions throw OverflowException for files of 2 GB or more, so only smaller
        ' files reach the printer.
        dwResult = SendBytesToPrinter_C(szPrinterName, unmanagedBytes, CType(fs.Length, Int32))

        ' Free the unmanaged memory that you allocated earlier.
        Runtime.InteropServices.Marshal.FreeCoTaskMem(unmanagedBytes)
        ' Closing the BinaryReader also closes the FileStream beneath it.
        br.Close()
        Return dwResult
    End Function

    ' 发送字符串到打印机
    ' szPrinterName-目标打印机名称；szString-需要发送的字符串
    Public Shared Function SendStringToPrinter_C(ByVal szPrinterName As String, ByVal szString As String) As Boolean
        Dim pBytes As IntPtr
        Dim dwCount As Int32
        Dim bSuccess As Boolean = False

        ' bSuccess is SendBytesToPrinter_C's return value, and False after an exception.
        Try
            ' How many bytes are in the string?
            dwCount = CommonUtil.GetByteSize_C(szString)
            ' Assume that the printer is expecting ANSI text, and then convert
            ' the string to ANSI text.
            pBytes = Runtime.InteropServices.Marshal.StringToCoTaskMemAnsi(szString)
            ' Send the converted ANSI string to the printer.
            bSuccess = SendBytesToPrinter_C(szPrinterName, pBytes, dwCount)
            ' The buffer from StringToCoTaskMemAnsi must stay allocated until the send returns, so
            ' it is freed only afterwards.
            Runtime.InteropServices.Marshal.FreeCoTaskMem(pBytes)
        Catch ex As Exception
        End Try

        Return bSuccess
    End Function
End Class
