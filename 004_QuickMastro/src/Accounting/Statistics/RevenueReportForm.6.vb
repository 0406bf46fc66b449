' Builds the yearly revenue and budget statistics: the load handler sizes the form, clears the
' summary labels and fills the year list with the current year plus up to three earlier years
' whose Note.mdb archive exists. CountRecordsForYear temporarily repoints the shared
' AppState.ClientNote and ArchiveKey at another year, counts records in four files, then restores
' the previous values and file setup. The print button saves two charts as bitmap files in turn.
' FillBudgetVariance reads columns 1 and 2 of flexReportBudget, then writes them back formatted
' together with difference rows 11 to 15 and a ratio column 3.
Option Explicit On
Imports SessionState
Imports Resources2
Imports Data
Imports AmountTools
Imports ControlTheming
Imports CsvSupport
Imports Formatting
Imports ModeRouting
Imports FileServices

Namespace Accounting.Statistics
Partial Friend Class RevenueReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 when the year's Note.mdb is absent. Otherwise it returns the summed record count
    ''' of four files. Example: counts of 120, 0, 35 and 8 with no file reporting mode 3 give 163.
    ''' </summary>
    Private Function CountRecordsForYear(ByVal yearValue As Object) As Integer
        Dim result As Integer
        Dim mode As Integer
        Dim fileNumber As Integer
        Dim index As Integer
        Dim savedNote As String
        Dim notePath As String = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportSourceText + yearValue + "\Note.mdb"
        ' Dir returns an empty string when nothing matches, so a missing archive returns 0 before
        ' any shared state is changed.
        If Dir(notePath) = "" Then
            result = 0
        Else
            ' The session's note is saved here and put back at the end, because other code reads
            ' ClientNote. Skipping the restore would leave the session on the requested year.
            savedNote = AppState.ClientNote
            ' The requested year comes in two-digit form, e.g. "23", as in the path above. This is
            ' the same form PopulateYearList reads back through ClientNote.
            AppState.ClientNote = Trim(CStr(yearValue))
            ' ArchiveKey is kept equal to ClientNote, and rll_setfile runs after both are set, so
            ' the file setup follows the requested year.
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            Dim total As Integer = 0
            result = 0
            ' Four passes cover file numbers HeaderRowHeight+6 through HeaderRowHeight+9.
            For index = 6 To 9
                fileNumber = AppState.HeaderRowHeight + index
                ModeRouter.ApplyMode(fileNumber, mode, StringTable.GetString2(480))
                ' mode is only tested after ApplyMode. A value of 3 leaves that file out of the
                ' total.
                If Not (mode = 3) Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    total = total + Apollo.ApolloAPI.sx_RecCount()
                End If
                ' Select and close run on every pass, including skipped ones, so each of the four
                ' passes ends by closing the selected area.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
            Next
            ' Everything is closed before the saved note is restored and rll_setfile runs again
            ' for the original year.
            Apollo.ApolloAPI.sx_CloseAll()
            AppState.ClientNote = savedNote
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            result = total
        End If
        Return result
    End Function
    ''' <summary>
    ''' Makes the form 50 pixels narrower and shorter than the main screen bounds, then positions it
    ''' with AppUtilities.PositionForm. The returned rectangle is only kept locally.
    ''' </summary>
    Private Sub SizeToMainScreen()
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50
        Dim screenRect As Rectangle
        screenRect = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub
    ''' <summary>
    ''' Handles cmdStampa.Click with two save dialogs in sequence: the first for msChartRicavi, the
    ''' second for msChartVendite. A blank name skips that chart, but the second dialog still
    ''' appears.
    ''' </summary>
    Private Sub ExportChartsToImages(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        Dim fd As New System.Windows.Forms.SaveFileDialog
        fd.Title = "Selezionare file"
        fd.DefaultExt = "bmp"
        fd.ShowDialog()
        If fd.FileName.Trim() <> "" Then
            With msChartRicavi
                ' The bitmap takes the chart's current on-screen size, so the image matches what
                ' is shown.
                Using bm = New Bitmap(.Size.Width, .Size.Height)
                Dim rect = New Rectangle(0, 0, .Size.Width, .Size.Height)
                .DrawToBitmap(bm, rect)
                bm.Save(fd.FileName.Trim())
                End Using
                ' The file is opened only after the Using block has disposed the bitmap.
                AppHelpers.OpenFileExternally(fd.FileName.Trim(), "")
            End With
        End If

        fd.Title = "Selezionare file"
        fd.DefaultExt = "bmp"
        ' The name is cleared so the second dialog does not start with the first file. This also
        ' makes the blank check reflect only the second choice.
        fd.FileName = ""
        fd.ShowDialog()
        If fd.FileName.Trim() <> "" Then
            With msChartVendite
                Using bm = New Bitmap(.Size.Width, .Size.Height)
                Dim rect = New Rectangle(0, 0, .Size.Width, .Size.Height)
                .DrawToBitmap(bm, rect)
                bm.Save(fd.FileName.Trim())
                End Using
                AppHelpers.OpenFileExternally(fd.FileName.Trim(), "")
            End With
        End If
    End Sub
    ''' <summary>
    ''' Runs on form load, before any year can be picked, and leaves the current year selected.
    ''' </summary>
    Private Sub PopulateYearList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SizeToMainScreen()
        Dim notePath As String
        Dim currentYear As Integer
        Dim yearSuffix As String
        Dim offset As Integer


        lblRicavi.Text = ""
        lblCosti.Text = ""
        lblNumFattureVendita.Text = ""
        ' ClientNote holds the two-digit year, so "23" becomes 2023. Val of empty or non-numeric
        ' text gives 0, which gives 2000.
        currentYear = 2000 + Val(AppState.ClientNote)
        cmdAnno.Items.Clear()
        ' The current year is always added first, without checking that its archive exists, so
        ' index 0 is always valid below.
        cmdAnno.Items.Add(currentYear.ToString("0000"))
        For offset = 1 To 3
            ' Mid from position 3 keeps the last two digits: for offset 1 from 2023, "2022"
            ' becomes "22", the folder suffix used in the path.
            yearSuffix = Mid((currentYear - offset).ToString("0000"), 3, 2)
            notePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & yearSuffix & "\Note.mdb"
            ' Only earlier years that have a Note.mdb are listed, so the list holds between one
            ' and four years, newest first.
            If Dir(notePath) <> "" Then
                cmdAnno.Items.Add((currentYear - offset).ToString("0000"))
            End If
        Next
        cmdAnno.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Hands _budgetFilePath and flexReportBudget to ExcelExport.ExportGridToFile. Every other
    ''' argument is passed as Nothing, False, 0, an empty string or -1.
    ''' </summary>
    Private Sub LoadBudgetGrid()

        ExcelExport.ExportGridToFile(_budgetFilePath, flexReportBudget, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
    End Sub
    ''' <summary>
    ''' Rows 1 to 5 pair with rows 6 to 10, and rows 11 to 15 hold row k minus row k+5 in each of
    ''' columns 1 and 2. Column 3 divides column 2 by column 1 and falls back to 1 on a zero
    ''' divisor. Example: row 1 is 1000 and 1200, giving 1.20; row 6 is 600 and 900, giving 1.50;
    ''' row 11 is 400 and 300, giving 0.75.
    ''' </summary>
    Private Sub FillBudgetVariance()
        ' ricavi and ric1 are indexed 1 to 10 with index 0 unused. margine, costo and rapporti are
        ' indexed 0 to 4.
        Dim ricavi(10) As Decimal
        Dim costo(4) As Decimal
        Dim margine(4) As Decimal
        Dim rapporti(4) As Decimal
        Dim ric1(10) As Decimal
        Dim cos1(5) As Decimal
        Dim mar1(5) As Decimal
        With flexReportBudget
            ' Each cell passes through AmountFormatter.RemoveDecimalSeparator before Val. Val
            ' stops at the first character it cannot read and returns 0 for blank text, so empty
            ' cells count as zero.
            ric1(1) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(1, 1))))
            ric1(2) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(2, 1))))
            ric1(3) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(3, 1))))
            ric1(4) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(4, 1))))
            ric1(5) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(5, 1))))
            ric1(6) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(6, 1))))
            ric1(7) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(7, 1))))
            ric1(8) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(8, 1))))
            ric1(9) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(9, 1))))
            ric1(10) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(10, 1))))

            ricavi(1) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(1, 2))))
            ricavi(2) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(2, 2))))
            ricavi(3) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(3, 2))))
            ricavi(4) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(4, 2))))
            ricavi(5) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(5, 2))))
            ricavi(6) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(6, 2))))
            ricavi(7) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(7, 2))))
            ricavi(8) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(8, 2))))
            ricavi(9) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(9, 2))))
            ricavi(10) = Val(AmountFormatter.RemoveDecimalSeparator((.TextMatrix(10, 2))))

            ' mar1 holds the column 2 differences for rows 11 to 15.
            mar1(1) = ricavi(1) - ricavi(6)
            mar1(2) = ricavi(2) - ricavi(7)
            mar1(3) = ricavi(3) - ricavi(8)
            mar1(4) = ricavi(4) - ricavi(9)
            mar1(5) = ricavi(5) - ricavi(10)

            ' cos1 holds the matching column 1 differences and is the divisor for those rows'
            ' ratios.
            cos1(1) = ric1(1) - ric1(6)
            cos1(2) = ric1(2) - ric1(7)
            cos1(3) = ric1(3) - ric1(8)
            cos1(4) = ric1(4) - ric1(9)
            cos1(5) = ric1(5) - ric1(10)

            ' A zero in column 1 yields a ratio of 1 instead of a division by zero. The same guard
            ' repeats for every ratio below.
            If ric1(1) = 0 Then
                margine(0) = 1
            Else
                margine(0) = ricavi(1) / ric1(1)
            End If
            If ric1(6) = 0 Then
                costo(0) = 1
            Else
                costo(0) = ricavi(6) / ric1(6)
            End If
            If ric1(2) = 0 Then
                margine(1) = 1
            Else
                margine(1) = ricavi(2) / ric1(2)
            End If
            If ric1(7) = 0 Then
                costo(1) = 1
            Else
                costo(1) = ricavi(7) / ric1(7)
            End If
            If ric1(3) = 0 Then
                margine(2) = 1
            Else
                margine(2) = ricavi(3) / ric1(3)
            End If
            If ric1(8) = 0 Then
                costo(2) = 1
            Else
                costo(2) = ricavi(8) / ric1(8)
            End If
            If ric1(4) = 0 Then
                margine(3) = 1
            Else
                margine(3) = ricavi(4) / ric1(4)
            End If
            If ric1(9) = 0 Then
                costo(3) = 1
            Else
                costo(3) = ricavi(9) / ric1(9)
            End If
            If ric1(5) = 0 Then
                margine(4) = 1
            Else
                margine(4) = ricavi(5) / ric1(5)
            End If
            If ric1(10) = 0 Then
                costo(4) = 1
            Else
                costo(4) = ricavi(10) / ric1(10)
            End If
            ' Rows 11 to 15 divide the two differences, not the stored cells, so these ratios stay
            ' consistent with the values written back.
            If cos1(1) = 0 Then
                rapporti(0) = 1
            Else
                rapporti(0) = mar1(1) / cos1(1)
            End If
            If cos1(2) = 0 Then
                rapporti(1) = 1
            Else
                rapporti(1) = mar1(2) / cos1(2)
            End If
            If cos1(3) = 0 Then
                rapporti(2) = 1
            Else
                rapporti(2) = mar1(3) / cos1(3)
            End If
            If cos1(4) = 0 Then
                rapporti(3) = 1
            Else
                rapporti(3) = mar1(4) / cos1(4)
            End If
            If cos1(5) = 0 Then
                rapporti(4) = 1
            Else
                rapporti(4) = mar1(5) / cos1(5)
            End If
            ' Column 1 is rewritten in the format held in string table entry 1586, replacing
            ' whatever text was read.
            .TextMatrix(1, 1) = ric1(1).ToString(StringTable.GetString2(1586))
            ' Rows 1, 6 and 11 are bolded across all columns, marking the first row of each group
            ' of five.
            .CellFont(1, 0, 1, .Cols - 1, CInt(CType(flexReportBudget, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(2, 1) = ric1(2).ToString(StringTable.GetString2(1586))
            .TextMatrix(3, 1) = ric1(3).ToString(StringTable.GetString2(1586))
            .TextMatrix(4, 1) = ric1(4).ToString(StringTable.GetString2(1586))
            .TextMatrix(5, 1) = ric1(5).ToString(StringTable.GetString2(1586))
            .TextMatrix(6, 1) = ric1(6).ToString(StringTable.GetString2(1586))
            .CellFont(6, 0, 6, .Cols - 1, CInt(CType(flexReportBudget, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(7, 1) = ric1(7).ToString(StringTable.GetString2(1586))
            .TextMatrix(8, 1) = ric1(8).ToString(StringTable.GetString2(1586))
            .TextMatrix(9, 1) = ric1(9).ToString(StringTable.GetString2(1586))
            .TextMatrix(10, 1) = ric1(10).ToString(StringTable.GetString2(1586))
            ' Column 1 of rows 11 to 15 is recomputed inline and equals cos1. Any earlier text
            ' there is overwritten.
            .TextMatrix(11, 1) = (ric1(1) - ric1(6)).ToString(StringTable.GetString2(1586))
            .CellFont(11, 0, 11, .Cols - 1, CInt(CType(flexReportBudget, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(12, 1) = (ric1(2) - ric1(7)).ToString(StringTable.GetString2(1586))
            .TextMatrix(13, 1) = (ric1(3) - ric1(8)).ToString(StringTable.GetString2(1586))
            .TextMatrix(14, 1) = (ric1(4) - ric1(9)).ToString(StringTable.GetString2(1586))
            .TextMatrix(15, 1) = (ric1(5) - ric1(10)).ToString(StringTable.GetString2(1586))

            .TextMatrix(1, 2) = ricavi(1).ToString(StringTable.GetString2(1586))
            .TextMatrix(2, 2) = ricavi(2).ToString(StringTable.GetString2(1586))
            .TextMatrix(3, 2) = ricavi(3).ToString(StringTable.GetString2(1586))
            .TextMatrix(4, 2) = ricavi(4).ToString(StringTable.GetString2(1586))
            .TextMatrix(5, 2) = ricavi(5).ToString(StringTable.GetString2(1586))
            .TextMatrix(6, 2) = ricavi(6).ToString(StringTable.GetString2(1586))
            .TextMatrix(7, 2) = ricavi(7).ToString(StringTable.GetString2(1586))
            .TextMatrix(8, 2) = ricavi(8).ToString(StringTable.GetString2(1586))
            .TextMatrix(9, 2) = ricavi(9).ToString(StringTable.GetString2(1586))
            .TextMatrix(10, 2) = ricavi(10).ToString(StringTable.GetString2(1586))
            .TextMatrix(11, 2) = mar1(1).ToString(StringTable.GetString2(1586))
            .TextMatrix(12, 2) = mar1(2).ToString(StringTable.GetString2(1586))
            .TextMatrix(13, 2) = mar1(3).ToString(StringTable.GetString2(1586))
            .TextMatrix(14, 2) = mar1(4).ToString(StringTable.GetString2(1586))
            .TextMatrix(15, 2) = mar1(5).ToString(StringTable.GetString2(1586))
            ' Column 3 is written through the DateFormatter Format method with the pattern "0.00",
            ' giving two decimals, for example 1.2 shown as 1.20.
            Dim fmt As New QuickMastro.DateFormatter
            .TextMatrix(1, 3) = fmt.Format(margine(0), "0.00")
            .TextMatrix(2, 3) = fmt.Format(margine(1), "0.00")
            .TextMatrix(3, 3) = fmt.Format(margine(2), "0.00")
            .TextMatrix(4, 3) = fmt.Format(margine(3), "0.00")
            .TextMatrix(5, 3) = fmt.Format(margine(4), "0.00")
            .TextMatrix(6, 3) = fmt.Format(costo(0), "0.00")
            .TextMatrix(7, 3) = fmt.Format(costo(1), "0.00")
            .TextMatrix(8, 3) = fmt.Format(costo(2), "0.00")
            .TextMatrix(9, 3) = fmt.Format(costo(3), "0.00")
            .TextMatrix(10, 3) = fmt.Format(costo(4), "0.00")
            .TextMatrix(11, 3) = fmt.Format(rapporti(0), "0.00")
            .TextMatrix(12, 3) = fmt.Format(rapporti(1), "0.00")
            .TextMatrix(13, 3) = fmt.Format(rapporti(2), "0.00")
            .TextMatrix(14, 3) = fmt.Format(rapporti(3), "0.00")
            .TextMatrix(15, 3) = fmt.Format(rapporti(4), "0.00")
        End With
    End Sub
End Class
End Namespace
