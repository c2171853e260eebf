Imports System.Runtime.InteropServices

Public Class RawPrinterHelper

    ''' <summary>
    ''' Sequential ANSI layout matching the native level-1 document info: the field order must stay
    ''' pDocName, pOutputFile, pDataType, as StartDocPrinter reads them by position.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Class DOCINFOA
        <MarshalAs(UnmanagedType.LPStr)> Public pDocName As String
        <MarshalAs(UnmanagedType.LPStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPStr)> Public pDataType As String
    End Class

    ''' <summary>
    ''' The A entry points take ANSI strings, matching the CharSet on this declaration and on
    ''' DOCINFOA.
    ''' </summary>
    <DllImport("winspool.drv", EntryPoint:="OpenPrinterA", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function OpenPrinter(ByVal szPrinter As String, ByRef hPrinter As IntPtr, ByVal pd As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="ClosePrinter", SetLastError:=True)> _
    Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="StartDocPrinterA", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function StartDocPrinter(ByVal hPrinter As IntPtr, ByVal level As Integer, <[In](), MarshalAs(UnmanagedType.LPStruct)> ByVal di As DOCINFOA) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="EndDocPrinter", SetLastError:=True)> _
    Private Shared Function EndDocPrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="StartPagePrinter", SetLastError:=True)> _
    Private Shared Function StartPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="EndPagePrinter", SetLastError:=True)> _
    Private Shared Function EndPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function

    <DllImport("winspool.drv", EntryPoint:="WritePrinter", SetLastError:=True)> _
    Private Shared Function WritePrinter(ByVal hPrinter As IntPtr, ByVal pBytes As IntPtr, ByVal dwCount As Integer, ByRef dwWritten As Integer) As Boolean
    End Function

    ' Sends szString to the printer as one RAW job.
    Public Shared Function SendStringToPrinter(ByVal szPrinterName As String, ByVal szDocName As String, ByVal szString As String) As Boolean
        Dim hPrinter As IntPtr
        Dim di As New DOCINFOA
        Dim dwWritten As Integer = 0
        Dim bSuccess As Boolean = False

        di.pDocName = szDocName
        ' RAW makes the spooler pass the bytes to the printer unchanged; pOutputFile stays Nothing
        ' so the job goes to the printer, not to a file.
        di.pDataType = "RAW"

        ' Nothing is allocated yet, so an unknown printer name simply returns False.
        If Not OpenPrinter(szPrinterName, hPrinter, IntPtr.Zero) Then Return False
        Dim pBytes As IntPtr = Marshal.StringToCoTaskMemAnsi(szString)
        ' Counted on the native copy: Mono encodes it as UTF-8, Windows in the ANSI code page.
        Dim dwCount As Integer = 0
        ' Stops at the terminating zero byte, e.g. "AB" gives 2; text holding a null character is
        ' cut there.
        While Marshal.ReadByte(pBytes, dwCount) <> 0
            dwCount += 1
        End While
        ' Each End call runs only after its Start succeeded, page inside document, so the spooler
        ' sees a properly closed job.
        If StartDocPrinter(hPrinter, 1, di) Then
            If StartPagePrinter(hPrinter) Then
                bSuccess = WritePrinter(hPrinter, pBytes, dwCount, dwWritten)
                EndPagePrinter(hPrinter)
            End If
            EndDocPrinter(hPrinter)
        End If
        ' Printer handle and native copy are released on every path that got past OpenPrinter; the
        ' result reflects WritePrinter alone.
        ClosePrinter(hPrinter)
        Marshal.FreeCoTaskMem(pBytes)
        Return bSuccess
    End Function

End Class
