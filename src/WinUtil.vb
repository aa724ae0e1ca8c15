' Collects P/Invoke declarations and interop structures for the rest of the program. They cover a
' shell special-folder lookup, the spooler calls behind raw printing, port I/O from dlportio.dll,
' kernel32 file and serial-port calls, and structures for window messages, scroll bars and system
' time. RawPrinterUtil drives the spooler calls in the order open printer, start document, start
' page, write, end page, end document, close, and ends each started step even when a later one
' fails. Structure field order and sizes must match the native layouts, because these declarations
' pass them to native code by pointer.
Imports System.Text
Imports System.Runtime.InteropServices

Public Class WinUtil

    ' 特殊文件夹常量值 See ShlObj.h
    Public Const CSIDL_DESKTOP As Integer = &H0
    ''' <summary>
    ''' These values are passed as folderType to GetSpecialFolderPath; the x86 variants name
    ''' different folders only on 64-bit Windows.
    ''' </summary>
    Public Const CSIDL_MYDOCUMENTS As Integer = &H5
    Public Const CSIDL_PROGRAM_FILESX86 As Integer = &H2A  ' C:\Program Files (x86)
    Public Const CSIDL_PROGRAM_FILES As Integer = &H26       ' C:\Program Files
    Public Const CSIDL_PROGRAM_FILES_COMMONX86 As Integer = &H2C
    Public Const CSIDL_PROGRAM_FILES_COMMON As Integer = &H2B

    ' 获取指定的特殊文件夹的路径
    <DllImport("shell32", EntryPoint:="SHGetFolderPath")> _
    Public Shared Function SHGetFolderPath(ByVal hwndOwner As IntPtr, ByVal nFolder As Int32, ByVal hToken As IntPtr, ByVal dwFlags As Int32, ByVal pszPath As StringBuilder) As Int32
    End Function

    ''' <summary>
    ''' The 260-character buffer matches MAX_PATH, and the default ANSI character set is used to
    ''' marshal it. The result code of SHGetFolderPath is not checked, and the buffer's text is
    ''' returned as is.
    ''' </summary>
    Public Shared Function GetSpecialFolderPath(ByVal folderType As Int32) As String
        Dim pszPath As New StringBuilder(260)
        ' A null owner window and null token request the current user's folder, and flags 0
        ' request its current path.
        SHGetFolderPath(IntPtr.Zero, folderType, IntPtr.Zero, 0, pszPath)
        Return pszPath.ToString()
    End Function

#Region "WINSPOOL_DLL"

    ' 原始数据直接传送到打印机 (winspool.drv)
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure DOCINFOW_C
        ''' <summary>
        ''' Fields follow DOC_INFO_1 order, matching the level 1 that RawPrinterUtil passes. A
        ''' Nothing output file becomes a null pointer, so the job goes to the printer's port, and
        ''' the data type "RAW" makes the spooler pass the bytes through unchanged.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPWStr)> Public pDocName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pDataType As String
    End Structure

    ' UNICODE版本 - Windows NT, XP, 2000, vista
    <DllImport("winspool.Drv", EntryPoint:="OpenPrinterW", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function OpenPrinter_C(ByVal src As String, ByRef hPrinter As IntPtr, ByVal pd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' SetLastError=True on these declarations lets a caller read the failure code with
    ''' Marshal.GetLastWin32Error after a call returns False.
    ''' </summary>
    <DllImport("winspool.Drv", EntryPoint:="ClosePrinter", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function ClosePrinter_C(ByVal hPrinter As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' level tells the spooler which DOC_INFO structure pDI points to, and ByRef passes the
    ''' structure's address.
    ''' </summary>
    <DllImport("winspool.Drv", EntryPoint:="StartDocPrinterW", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function StartDocPrinter_C(ByVal hPrinter As IntPtr, ByVal level As Int32, ByRef pDI As DOCINFOW_C) As Boolean
    End Function

    <DllImport("winspool.Drv", EntryPoint:="EndDocPrinter", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function EndDocPrinter_C(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.Drv", EntryPoint:="StartPagePrinter", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function StartPagePrinter_C(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.Drv", EntryPoint:="EndPagePrinter", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function EndPagePrinter_C(ByVal hPrinter As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' dwWritten receives the number of bytes actually accepted, which can be less than dwCount.
    ''' </summary>
    <DllImport("winspool.Drv", EntryPoint:="WritePrinter", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function WritePrinter_C(ByVal hPrinter As IntPtr, ByVal pBytes As IntPtr, ByVal dwCount As Int32, ByRef dwWritten As Int32) As Boolean
    End Function

#End Region

#Region "DLPORTIO_DLL"

    ''' <summary>
    ''' Single-value reads return one port value as Byte, Int16 or Int32; Port is the I/O address
    ''' given to the library.
    ''' </summary>
    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortUchar", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function DlPortReadPortUchar_C(ByVal Port As Int32) As Byte
    End Function

    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortUshort", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function DlPortReadPortUshort_C(ByVal Port As Int32) As Int16
    End Function

    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortUlong", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function DlPortReadPortUlong_C(ByVal Port As Int32) As Int32
    End Function

    ''' <summary>
    ''' Buffer variants pass a String by reference, marshaled as an ANSI BSTR, together with an
    ''' element count.
    ''' </summary>
    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortBufferUchar", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortReadPortBufferUchar_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortBufferUshort", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortReadPortBufferUshort_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortReadPortBufferUlong", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortReadPortBufferUlong_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortUchar", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortUchar_C(ByVal Port As Int32, ByVal Value As Byte)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortUshort", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortUshort_C(ByVal Port As Int32, ByVal Value As Int16)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortUlong", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortUlong_C(ByVal Port As Int32, ByVal Value As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortBufferUchar", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortBufferUchar_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortBufferUshort", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortBufferUshort_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

    <DllImport("dlportio.dll", EntryPoint:="DlPortWritePortBufferUlong", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Sub DlPortWritePortBufferUlong_C(ByVal Port As Int32, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Buffer As String, ByVal Count As Int32)
    End Sub

#End Region

#Region "KERNEL32_DLL"

    ' CreateFile()第6个参数，请参看Winbase.h头文件中的定义
    <DllImport("kernel32.dll", EntryPoint:="CreateFileA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function CreateFile_C(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String, ByVal dwDesiredAccess As Int32, _
                                      ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Int32, _
                                      ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As IntPtr
    End Function
    ' LPT端口名可以为"LPT1"

    Public Const GENERIC_READ_C As Int32 = &H80000000
    ''' <summary>
    ''' GENERIC_READ's high bit makes it negative as an Int32, and combining it with GENERIC_WRITE
    ''' using Or gives &amp;HC0000000 for read-write access. OPEN_EXISTING fails instead of creating
    ''' when a name such as "LPT1" does not exist.
    ''' </summary>
    Public Const GENERIC_WRITE_C As Int32 = &H40000000
    Public Const OPEN_EXISTING_C As Int32 = 3
    Public Const FILE_ATTRIBUTE_NORMAL_C As Int32 = &H80

    ''' <summary>
    ''' Zero in DCB_C.Parity means no parity, and zero in DCB_C.StopBits means one stop bit.
    ''' </summary>
    Public Const NOPARITY_C As Int32 = 0
    Public Const ONESTOPBIT_C As Int32 = 0

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure DCB_C
        Public DCBlength As Int32
        Public BaudRate As Int32
        Public fBitFields As Int32
        Public wReserved As Int16
        Public XonLim As Int16
        Public XoffLim As Int16
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Byte
        Public XoffChar As Byte
        Public ErrorChar As Byte
        Public EofChar As Byte
        Public EvtChar As Byte
        Public wReserved1 As Int16
    End Structure

    ''' <summary>
    ''' ByRef passes the DCB_C address, so GetCommState fills the structure and SetCommState applies
    ''' the values it holds.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetCommState", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function GetCommState_C(ByVal nCid As IntPtr, ByRef lpDCB As DCB_C) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="SetCommState", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SetCommState_C(ByVal nCid As IntPtr, ByRef lpDCB As DCB_C) As Boolean
    End Function

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure COMMTIMEOUTS_C
        Public ReadIntervalTimeout As Int32
        Public ReadTotalTimeoutMultiplier As Int32
        Public ReadTotalTimeoutConstant As Int32
        Public WriteTotalTimeoutMultiplier As Int32
        Public WriteTotalTimeoutConstant As Int32
    End Structure

    <DllImport("kernel32.dll", EntryPoint:="GetCommTimeouts", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function GetCommTimeouts_C(ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS_C) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="SetCommTimeouts", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SetCommTimeouts_C(ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS_C) As Boolean
    End Function

    ''' <summary>
    ''' The Byte array is passed as a pointer to its first element, and a zero lpOverlapped makes
    ''' the call synchronous. nNumberOfBytesToWrite must not exceed the array length.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="WriteFile", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function WriteFile_C(ByVal hFile As IntPtr, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToWrite As Int32, ByRef lpNumberOfBytesWritten As Int32, ByVal lpOverlapped As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' lpBuffer is filled in place, and lpNumberOfBytesRead can be below the requested count when a
    ''' comm timeout expires.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="ReadFile", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function ReadFile_C(ByVal hFile As IntPtr, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As Int32, ByRef lpNumberOfBytesRead As Int32, ByVal lpOverlapped As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function CloseHandle_C(ByVal hObject As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetLastError", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetLastError_C() As Int32
    End Function

#End Region

#Region "PRINT_DAEMON"

    ''' <summary>
    ''' VB structures default to sequential layout, so x then y form a native POINT of two 32-bit
    ''' values.
    ''' </summary>
    Public Structure POINT_C
        Public x As Int32
        Public y As Int32
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure COPYDATASTRUCT_C
        ''' <summary>
        ''' dwData carries an application-defined number, and cbData gives the size in bytes of the
        ''' block that lpData points to.
        ''' </summary>
        Public dwData As IntPtr
        Public cbData As Int32
        ''' <summary>
        ''' LPStr overrides the structure's Unicode CharSet, so lpData is sent as ANSI text: "abc"
        ''' takes 3 bytes plus a terminating zero.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPStr)> _
        Public lpData As String
    End Structure

    ' ScrollBar
    Public Structure SCROLLINFO_C
        ''' <summary>
        ''' Seven 4-byte fields make 28 bytes; cbSize holds that size, and fMask selects which of
        ''' the other fields are used.
        ''' </summary>
        Public cbSize As UInt32
        Public fMask As UInt32
        Public nMin As Int32
        Public nMax As Int32
        Public nPage As UInt32
        Public nPos As Int32
        Public nTrackPos As Int32
    End Structure

    ' systime
    <StructLayout(LayoutKind.Sequential)> _
    Public Class SystemTime_C
        Public year As UInt16
        Public month As UInt16
        Public dayofweek As UInt16
        Public day As UInt16
        Public hour As UInt16
        Public minute As UInt16
        Public second As UInt16
        Public milliseconds As UInt16
    End Class

#End Region

End Class
