' Handles printing from a report preview form. The constructor resets preview state, lays out the
' screen and fills in the default copy count. The print button sends PrintDocument1 to the printer
' named in the combo box, using the typed copy count and fixed margins. When an attachment path is
' set, it also prints that file, then closes the form. Helpers read the system default printer
' name and find a printer's position in the installed printer list.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents PdfButton As System.Windows.Forms.Button
	Public WithEvents cmbPrinter As System.Windows.Forms.ComboBox
	Public WithEvents lblPrinter_FT As System.Windows.Forms.Label

	Private _initialLoadPending As Boolean = True
	Private _scaleX As Double = 1
	Private _scaleY As Double = 1
	Public ExtraAttachmentPath As String = ""
	Public ReplaceMode As String = ""
	Private _headerLine As String = ""
	Private _footerLine As String = ""
	Private _fontFamilyName As String = ""
	Private _fontStyleName As String = ""
	Private _reportDate As String = ""
	Private _clientName As String = ""
	Private _outputFolder As String = ""
	Private _outputFileBase As String = ""
	Public _isDraft As Boolean = False
	Public OutputPrefix As String = ""
	''' <summary>
	''' VB array bounds are upper indexes, so this is 201 by 9 cells, and the 5000-sized arrays
	''' below hold 5001 entries each.
	''' </summary>
	Private _gridCells(200, 8) As String
	Private _labelCells(30, 3) As String
	Private _printRows(5000) As Accounting.RecordExporter.StringLayoutTwo
	Private _rowHeights(5000) As Double
	Private _columnTitles(5000) As String
	Private _rowCodes(5000) As String
	Private _lineItems(5000) As String
	Private _pageLines(5000) As String
	Private _columnTitles2(3) As String
	Private _footnoteTop As String = ""
	Private _defaultPrinterName As String = ""
	Private _discountLabel, _currencyLabel As String
	Private Aliases(1) As String
	Private Lines(2) As String
	Private Columns(3) As String
	Private Rows(3) As String
	Public UseBodyFile As Boolean = False
	Private _printableDocument As QuickMastro.clsPrintableImageDocument = New QuickMastro.clsPrintableImageDocument()
	Public _isCancelled As Boolean = False


	''' <summary>
	''' Calls GetDefaultPrinter twice: first with no buffer to learn the required length, then with
	''' a buffer of that many null characters; trailing nulls are trimmed. Returns an empty string
	''' if either call yields nothing.
	''' </summary>
	Private Function GetDefaultPrinterName() As String
		Dim lSize As Integer = 0
		GetDefaultPrinter(Nothing, lSize)
		If lSize = 0 Then Return String.Empty
		Dim sBuff As String = New String(Chr(0), lSize)
		If GetDefaultPrinter(sBuff, lSize) Then Return sBuff.TrimEnd(Chr(0)) Else Return String.Empty
	End Function

	''' <summary>
	''' Compares names with surrounding spaces trimmed on both sides and stops at the first match.
	''' An unknown name returns 0, the same as the first installed printer, so callers can't tell a
	''' miss from a match at index 0.
	''' </summary>
	Private Function FindPrinterIndex(ByVal NomeStampante As String) As Integer
		Dim i As Short
		Dim Ris As String
		FindPrinterIndex = 0
		For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
			Ris = System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)
			If Trim(Ris) = Trim(NomeStampante) Then
				FindPrinterIndex = i
				Exit For
			End If
		Next

	End Function

	Public Sub New()
		MyBase.New()

		InitializeComponent()
		' Resets paging and mode flags so each new form starts a fresh preview before the screen
		' layout runs.
		_pageIndex = 0
		_hasSpecialRecord = False
		AppendSuffix = False
		ApplyReplacements = False
		SessionState.AppState.g5toa9tlI1X = ""
		ActionCode = ""
		_closeAfterPrint = False
		LayoutForScreen()
		txtCopie.Text = Resources2.StringTable.GetString2(16796)

	End Sub


	Private Sub OnPrintClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

		Dim ChiediSalvataggio As Boolean = True
		If DocumentType = Resources2.StringTable.GetString2(54278) Or DocumentType = Resources2.StringTable.GetString2(110500) Then If PrinterOne <> "" Then ChiediSalvataggio = False
		If DocumentType = Resources2.StringTable.GetString2(54286) Or DocumentType = Resources2.StringTable.GetString2(94856) Then If PrinterTwo <> "" Then ChiediSalvataggio = False
		If DocumentType = Resources2.StringTable.GetString2(50548) Or DocumentType = Resources2.StringTable.GetString2(50566) Or DocumentType = Resources2.StringTable.GetString2(927158) Then If PrinterThree <> "" Then ChiediSalvataggio = False
		' Copies comes from Val, which reads only the leading number in the text, so "2 copie"
		' gives 2.
		PrintDocument1.PrinterSettings.PrinterName = cmbPrinter.Text.Trim()
		PrintDocument1.PrinterSettings.Copies = Val(txtCopie.Text)
		' Margins are in hundredths of an inch, in the order left, right, top, bottom.
		PrintDocument1.DefaultPageSettings.Margins = New Printing.Margins(20, 40, 30, 30)
		PrintDocument1.Print()

		' The attachment prints only after the main document and only when its path is non-blank;
		' the flag passed last but one is set only when ReplaceMode matches the string-table
		' entry.
		If ExtraAttachmentPath.Trim() <> "" Then
			Dim DialogPdfFatt As Boolean
			DialogPdfFatt = False
			If ReplaceMode = Resources2.StringTable.GetString2(366) Then DialogPdfFatt = True
			CsvSupport.ExcelExport.PrintExcelFile(ExtraAttachmentPath, 1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, True, DialogPdfFatt, "")
		End If
		Close()

	End Sub

End Class
End Namespace
