' Callers build a receipt as one string of text mixed with the Escape and NewLine characters and
' the mode strings from SetFont, then pass it to SendStringToPrinter. That method encodes the text
' with code page 850 and runs SendBytes on a thread-pool task. SendBytes opens the named printer
' and wraps the bytes in one RAW document of one page, written in a single call. It then ends the
' page and the document and closes the handle. Calls share no state; each one opens its own
' handle.
Imports System.Runtime.InteropServices
Imports System.Threading.Tasks

Namespace QuickMastro
''' <summary>
''' Raw (ESC/POS) receipt printing that PrintPreviewForm.PrintLinesAsync imports; written from its
''' calls: control characters, the print-mode command for a font, and sending a document to a
''' printer through the spooler as RAW data. A result other than 0 means nothing was printed.
''' </summary>
Public NotInheritable Class ReceiptPrintClass
    Public NotInheritable Class AsciiControlChars
        Public Const Escape As String = ChrW(27)
        Public Const NewLine As String = ChrW(10)
    End Class

    ''' <summary>ESC ! n: bit 3 bold, bit 4 double height (12 points up), bit 5 double width (16 up).</summary>
    Public Shared Function SetFont(ByVal size As Integer, ByVal bold As Boolean) As String
        ' Example: size 16 with bold gives 8 Or 16 Or 32 = 56, all three modes; size 12 without
        ' bold gives 16; any size under 12 without bold gives 0, plain text.
        Dim n As Integer = If(bold, &H8, 0) Or If(size >= 12, &H10, 0) Or If(size >= 16, &H20, 0)
        Return AsciiControlChars.Escape & "!" & ChrW(n)
    End Function

    ''' <summary>
    ''' Laid out as DOC_INFO_1W for StartDocPrinter level 1; pOutputFile is left Nothing, so no
    ''' output file is named.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Class DOCINFOW
        Public pDocName As String
        Public pOutputFile As String
        Public pDataType As String
    End Class
    <DllImport("winspool.drv", EntryPoint:="OpenPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenPrinter(ByVal name As String, ByRef handle As IntPtr, ByVal defaults As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", EntryPoint:="StartDocPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function StartDocPrinter(ByVal handle As IntPtr, ByVal level As Integer, <[In]()> ByVal info As DOCINFOW) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function StartPagePrinter(ByVal handle As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function WritePrinter(ByVal handle As IntPtr, ByVal bytes As Byte(), ByVal count As Integer, ByRef written As Integer) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndPagePrinter(ByVal handle As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndDocPrinter(ByVal handle As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function ClosePrinter(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>Returns 0 when every byte reached the spooler, else the system error (or -1).</summary>
    Public Shared Function SendStringToPrinter(ByVal printerName As String, ByVal document As String) As Task(Of Integer)
        ' The text is encoded inside the task, one byte per character; characters outside code
        ' page 850 are replaced by a fallback character.
        Return Task.Run(Function() SendBytes(printerName, Text.Encoding.GetEncoding(850).GetBytes(document)))
    End Function

    Private Shared Function SendBytes(ByVal printerName As String, ByVal bytes As Byte()) As Integer
        Dim handle As IntPtr = IntPtr.Zero
        Try
            ' Math.Max keeps a failure from ever returning 0, even when no system error was
            ' recorded.
            If Not OpenPrinter(printerName, handle, IntPtr.Zero) Then Return Math.Max(1, Marshal.GetLastWin32Error())
            Dim written As Integer = 0
            ' RAW makes the spooler pass the bytes to the printer unchanged, so the ESC commands
            ' reach the device.
            Dim ok As Boolean = StartDocPrinter(handle, 1, New DOCINFOW With {.pDocName = "Receipt", .pDataType = "RAW"})
            If ok Then
                ' AndAlso stops at the first failing call, and a short write counts as a failure.
                ok = StartPagePrinter(handle) AndAlso WritePrinter(handle, bytes, bytes.Length, written) AndAlso written = bytes.Length
                ' The page and the document are ended whenever the document was started, even
                ' after a failed write.
                EndPagePrinter(handle)
                EndDocPrinter(handle)
            End If
            Return If(ok, 0, Math.Max(1, Marshal.GetLastWin32Error()))
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' Only a missing winspool.drv or entry point maps to -1; any other exception faults
            ' the returned task.
            Return -1
        Finally
            If handle <> IntPtr.Zero Then ClosePrinter(handle)
        End Try
    End Function
End Class
End Namespace
