' Event handlers for the invoice form: its ship-date box, its line-item grid flexFatture and its
' closing. Before an edit starts, ValidateCellEntry blocks cells that the row's code or the
' session settings make read-only. When an edit ends, ProcessCellEdit cleans or looks up the value
' by column, recalculates totals and sets the next cell to visit. The flag _suppressWarnings is
' shared by these handlers: closing sets it, and the column 6 lookup raises it while it works,
' which turns off the column 1, 3, 6 and 11 branches. ActionKind selects the entry in the
' per-action session arrays RecentFiles, RowSelectionFlags and RowLimits.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports UC_FLEXGRID

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On a close started by the user, the invoice files are saved on either branch and
    ''' _suppressWarnings is set, so later end-edit events skip their lookups and rewrites. Closes
    ''' with any other reason do nothing here.
    ''' </summary>
    Private Sub HandleFormClosing( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs _
        )

        If e.CloseReason = CloseReason.UserClosing Then
            ' L'utente è uscito con la X o con un comando di usc
            If DialogResultCode = -1 AndAlso Not _exitRequested Then
                SaveFatturaFiles()
                _suppressWarnings = True
            Else
                SaveFatturaFiles()
                _suppressWarnings = True

            End If
        Else

            ' Se il comando è diverso dalla (X) lascia decidere l'utente tramite le opzioni di menu
        End If

    End Sub

    ''' <summary>
    ''' Empty text and one-character entries are left as typed. Longer text is parsed with CDate and
    ''' written back in the current culture's date format, and text that does not parse clears the
    ''' box.
    ''' </summary>
    Private Sub ValidateDateField( _
    ByVal sender As Object, _
    ByVal e As CancelEventArgs _
    ) Handles txtDataSped.Validating
        Dim loc_ric As String

        loc_ric = txtDataSped.Text.Trim
        If loc_ric.Length > 1 Then
            Try
                txtDataSped.Text = CDate(loc_ric)
            Catch ex As Exception
                txtDataSped.Text = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs before a grid cell goes into edit mode and sets e.Cancel to keep it read-only. Each
    ''' check is tried in turn, and the first that matches refreshes the grid and returns. Because
    ''' And does not short-circuit, every part of a condition is evaluated.
    ''' </summary>
    Private Sub ValidateCellEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim riga As Integer
        Dim loc_descconto As String

        riga = e.RowIndex

        '---se sono su una riga senza codice---
        loc_descconto = Trim(flexFatture.TextMatrix(riga, 0))
        ' A row whose code in column 0 is blank allows edits only in columns 0 and 1.
        If e.ColumnIndex > 1 And loc_descconto = "" Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' Rows whose code starts with either of these resource prefixes allow edits only up to
        ' column 2. The second prefix is the marker that ProcessCellEdit writes on continuation
        ' rows when it wraps a long description.
        If e.ColumnIndex > 2 And (loc_descconto.StartsWith(Resources2.StringTable.GetString2(31160)) Or loc_descconto.StartsWith(Resources2.StringTable.GetString2(30530))) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' Column 5 can be edited only when the session's RecentFiles value for this action is 0 or
        ' 4, the same values that make ProcessCellEdit copy column 5 into column 4.
        If e.ColumnIndex = 5 And SessionState.AppState.RecentFiles(ActionKind) <> 0 And SessionState.AppState.RecentFiles(ActionKind) <> 4 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' When column 13 holds this resource value, columns 2 and 13 are locked and the user gets
        ' a message explaining why.
        If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(riga, 13)) = Resources2.StringTable.GetString2(30566) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31640), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Stores the cell's trimmed text when the cell is entered, so PendingNote holds the value as
    ''' it was before editing.
    ''' </summary>
    Private Sub CaptureCellText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        PendingNote = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
    End Sub

    ''' <summary>
    ''' Runs when a grid edit ends and normalises the edited cell by its column. The column 0 branch
    ''' or the final Else branch then recalculates totals and picks the next cell, whichever column
    ''' was edited. PendingNote is overwritten here with the value after the edit.
    ''' </summary>
    Private Sub ProcessCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
        PendingNote = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))


        '*************************************************************
        '					Controllo riferimento alias
        '*************************************************************
        Dim loc_riferimentoalias, loc_num1, loc_codice, loc_ricerca_descconto As String
        Dim loc_posizionev, curindex As Integer

        Dim loc_stringa As String = ""
        Dim loc_riga As Integer = e.RowIndex
        Dim loc_colonna As Integer = e.ColumnIndex
        Dim loc_flex As UC_DataGridView = flexFatture
        Dim loc_mydestdesc As String


        ' Column 11 reference alias. A value above 400 is cleared. A value that does not start
        ' with a digit, or that comes out as zero, either opens the picker or is forced to a
        ' number. Any other value has one resource substring replaced.
        If e.ColumnIndex = 11 And _suppressWarnings = False Then
            loc_riferimentoalias = UCase(Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))
            '**************************************************
            '	Se inserisco un Alias Vengo a questo punto!!!
            '**************************************************

            '--controllo che il valore sia numerico
            If Val(loc_riferimentoalias) > 400 Then
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""
            ElseIf Val(Mid(loc_riferimentoalias & Space(1), 1, 1)) = 0 Or Val(loc_riferimentoalias) = 0 Then
                ' When the first character matches this resource string, the VatRates picker is
                ' opened. SetupGrid first tries to resolve the typed code, and the dialog is shown
                ' only if the code it returns differs from what was typed. The code chosen goes
                ' into column 11 and its rate into column 12.
                If Mid(loc_riferimentoalias & Space(1), 1, 1) = Resources2.StringTable.GetString2(106) Then
                    '--apro la lista degli Alias 
                    Dim loc_frm As New VatRates.VatRateForm
                    With loc_frm
                        ._selectedCode = loc_riferimentoalias
                        .SetupGrid()
                        loc_codice = Trim(._selectedCode)
                        loc_mydestdesc = ._selectedRate
                        If loc_codice <> loc_riferimentoalias Or Len(loc_codice) <> Len(loc_riferimentoalias) Then
                            .ShowDialog()
                            loc_codice = Trim(._selectedCode)
                            loc_mydestdesc = ._selectedRate
                        End If
                        .Close()
                        .Dispose()
                    End With
                    With flexFatture
                        .TextMatrix(e.RowIndex, 11) = loc_codice
                        .TextMatrix(e.RowIndex, 12) = loc_mydestdesc
                    End With

                Else
                    '--altrimenti va forzaro ad un numerico
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(loc_riferimentoalias))
                End If
            Else
                ' The replacement is case-insensitive, and values above 400 never reach this
                ' branch.
                loc_num1 = Replace(loc_riferimentoalias, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584),,, CompareMethod.Text)
                loc_flex.TextMatrix(e.RowIndex, e.ColumnIndex) = loc_num1
            End If
        End If

        '--se devo inserire il codice allora vengo qua!!!
        If e.ColumnIndex = 1 And _suppressWarnings = False Then
            ' Column 1 description. Each character outside printable ASCII 32..126 becomes a
            ' space, and trailing blanks are trimmed.
            Dim RiffRiga As Integer
            Dim ValoreCella, elemStringa As String
            Dim LenCella, i As Integer

            RiffRiga = e.RowIndex
            ValoreCella = flexFatture.TextMatrix(RiffRiga, 1)
            LenCella = Len(ValoreCella)

            For i = 1 To LenCella
                elemStringa = Mid(ValoreCella, i, 1)
                If Asc(elemStringa) < 32 Or Asc(elemStringa) > 126 Then
                    Mid(ValoreCella, i, 1) = Space(1)
                End If
            Next
            ValoreCella = ValoreCella.TrimEnd
            If Len(ValoreCella) <= 70 Then
                flexFatture.TextMatrix(RiffRiga, 1) = ValoreCella
            Else
                ' Text over 70 characters is wrapped into 70-character pieces. The first piece
                ' stays on this row. Each further piece goes into column 1 of the next row, and
                ' that row's column 0 gets the continuation marker that ValidateCellEntry uses to
                ' lock the row. Wrapping stops at the last grid row or at the first following row
                ' that already has a code, and any remaining pieces are dropped.
                Dim loc_rigawrap As Integer
                'faccio una word wrap della cella
                loc_rigawrap = RiffRiga
                curindex = -1
                For Each s As String In Formatting.AmountFormatter.WrapText(ValoreCella, 70)
                    curindex += 1
                    If curindex = 0 Then
                        flexFatture.TextMatrix(RiffRiga, 1) = s
                    Else
                        loc_rigawrap += 1
                        If loc_rigawrap > loc_flex.RowCount - 1 Then Exit For
                        If loc_flex.TextMatrix(loc_rigawrap, 0).Trim = "" Then
                            flexFatture.TextMatrix(loc_rigawrap, 0) = Resources2.StringTable.GetString2(30530)
                            flexFatture.TextMatrix(loc_rigawrap, 1) = s
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

        ' Column 3 is forced to upper case.
        If e.ColumnIndex = 3 And _suppressWarnings = False Then
            Dim ValoreCella As String
            ValoreCella = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(ValoreCella)
        End If
        '--rilascio prezzo - vengo a questo punto
        If e.ColumnIndex = 6 And _suppressWarnings = False Then
            ' Setting the flag for the whole branch stops the cell writes below and
            ' LoadRowsFromApollo from running the flag-guarded branches again. It is cleared once
            ' the lookup is done.
            _suppressWarnings = True
            Dim ValoreCella, symbCur As String

            ValoreCella = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            ValoreCella = UCase(Replace(ValoreCella, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480)))
            'se abilitato - controllo se e' inserito un codice modello variante>> invio il tutto a codici speciali per la gestione prezzi1, prezzi2, prezzi3
            '---- gestione descrizioni come fossero codice sconto/descr/prezzo-----
            '--ho inserito una descrizione voglio cercare se esite in archivio
            '--quindi sposto in descrizione

            Dim loc_errore As Boolean = False
            ' When either session flag is on and the value starts with that flag's two-character
            ' prefix followed by a number above zero, the lookup is skipped. The value is kept as
            ' typed, and a fixed description is used.
            If SessionState.AppState.IsReportLocked = True Then
                If Mid(ValoreCella, 1, 2) = Resources2.StringTable.GetString2(31878) And Val(Mid(ValoreCella, 3, 2)) > 0 Then
                    loc_errore = True
                    loc_ricerca_descconto = Resources2.StringTable.GetString2(31886)
                End If
            End If
            If SessionState.AppState.IsConnected = True Then
                If Mid(ValoreCella, 1, 2) = Resources2.StringTable.GetString2(31918) And Val(Mid(ValoreCella, 3, 2)) > 0 Then
                    loc_errore = True
                    loc_ricerca_descconto = Resources2.StringTable.GetString2(31926)
                End If
            End If
            If loc_errore = True Then
                symbCur = ValoreCella
            Else
                ' The description is preset to a placeholder before PopulateForm. If it still
                ' holds the placeholder afterwards, the code was not resolved and the search
                ' dialog is shown. The code that results goes into column 6 and its description
                ' into column 7.
                Dim FrmCerca As New App.VatDetails.VatRateForm
                With FrmCerca

                    .SelectedCode = Trim(ValoreCella)
                    .SelectedDescription = Resources2.StringTable.GetString2(30560)
                    .PopulateForm()
                    .IsClosing = False
                    If .SelectedDescription = Resources2.StringTable.GetString2(30560) Then .ShowDialog()
                    symbCur = .SelectedCode
                    loc_ricerca_descconto = .SelectedDescription
                    .Close()
                    .Dispose()
                End With
            End If

            '---- gestione descrizioni come fossero codice sconto/descr/prezzo-----

            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = symbCur
            '--metto poi la colonna spostata!!!
            loc_flex.TextMatrix(e.RowIndex, e.ColumnIndex + 1) = loc_ricerca_descconto

            LoadRowsFromApollo()
            _suppressWarnings = False
        End If

        ' Columns 4 and 5 are formatted to width 15, with PaymentTermsDays decimals for column 4
        ' and 2 decimals for column 5. The formatted text is then read back from
        ' loc_ricerca_descconto.
        If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
            Dim ValoreCella As String
            Dim PrezzoArrot As Decimal
            ValoreCella = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            PrezzoArrot = Val(ValoreCella)
            If e.ColumnIndex = 4 Then
                Calculation.DecimalFieldFormatter.FormatDecimalField(PrezzoArrot, loc_ricerca_descconto, 15, SessionState.AppState.PaymentTermsDays)
            Else
                Calculation.DecimalFieldFormatter.FormatDecimalField(PrezzoArrot, loc_ricerca_descconto, 15, 2)
            End If
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = loc_ricerca_descconto
            '--- se 0- tolgo l'iva da gestione---
            If SessionState.AppState.RecentFiles(ActionKind) = 0 Or SessionState.AppState.RecentFiles(ActionKind) = 4 Or loc_flex.ColHidden(4) = True Then
                With flexFatture
                    loc_stringa = .TextMatrix(e.RowIndex, 5)
                    .TextMatrix(e.RowIndex, 2) = Resources2.StringTable.GetString2(16796)
                    .TextMatrix(e.RowIndex, 3) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(e.RowIndex, 4) = loc_stringa
                End With
            End If
        End If

        ' Column 2 is cut to at most 7 characters, with the resource prefix added first when the
        ' separator is the first character. The number of decimals is the count of characters
        ' after the separator, and 2 if there is none. For example, 7 characters with the
        ' separator at position 4 give 7 - 4 = 3 decimals.
        If e.ColumnIndex = 2 Then
            Dim PosizPunto, LenCodice As Integer
            Dim LenPuntoVirgola As Integer

            loc_stringa = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            loc_stringa = Trim(loc_stringa)
            loc_posizionev = InStr(1, loc_stringa, Resources2.StringTable.GetString2(584), CompareMethod.Text)
            If loc_posizionev = 1 Then loc_stringa = Resources2.StringTable.GetString2(1580) & loc_stringa

            LenCodice = Len(loc_stringa)
            If LenCodice > 7 Then loc_stringa = Mid(loc_stringa, 1, 7)

            'Gestione Punto x Virgola
            PosizPunto = 2
            LenCodice = Len(loc_stringa)
            LenPuntoVirgola = InStr(1, loc_stringa, Resources2.StringTable.GetString2(584), CompareMethod.Text)
            If LenPuntoVirgola > 0 Then
                PosizPunto = LenCodice - LenPuntoVirgola
            End If
            '--stringa qui contiene il prezzo arrotondato
            loc_ricerca_descconto = Formatting.AmountFormatter.FormatDecimal(Val(loc_stringa), PosizPunto)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = loc_ricerca_descconto
        End If

        ' Column 13 is rounded to a whole number and capped at 9999. Math.Round uses banker's
        ' rounding, so 2.5 becomes 2 and 3.5 becomes 4. Negative values are not capped.
        If e.ColumnIndex = 13 Then
            Dim loc_ValoreQta As Decimal
            loc_ValoreQta = Math.Round(Val(loc_flex.TextMatrix(e.RowIndex, e.ColumnIndex)), 0)
            If loc_ValoreQta > 9999 Then loc_ValoreQta = 9999
            loc_flex.TextMatrix(e.RowIndex, e.ColumnIndex) = loc_ValoreQta.ToString
        End If

        ' SelectInvoiceRow is called before the code is checked, and its result is later used as
        ' the starting row for FindFirstEmptyRow. A blank code wipes every cell in the row,
        ' recalculates totals and keeps the cursor on column 0 of the same row.
        If e.ColumnIndex = 0 Then
            '--vado avanti nel DGV
            Dim loc_nuovariga As Integer = SelectInvoiceRow(e.RowIndex, False)
            Dim loc_valorecodice As String = flexFatture.TextMatrix(e.RowIndex, 0).Trim
            If loc_valorecodice = "" Then
                flexFatture.NextCurrentRow = e.RowIndex
                flexFatture.NextCurrentCol = 0
                For iPp As Integer = 0 To loc_flex.ColumCount - 1
                    loc_flex.TextMatrix(e.RowIndex, iPp) = Resources2.StringTable.GetString2(480)
                Next
                RecalculateTotals(False)
                Exit Sub
            End If

            RecalculateTotals(False)
            flexFatture.NextCurrentRow = e.RowIndex
            'vado avanti di riga per inserimento riferimento/colli


            If SessionState.AppState.RowSelectionFlags(ActionKind) = True Then
                flexFatture.NextCurrentRow = DatabaseAccess.LedgerDatabase.FindFirstEmptyRow(flexFatture, loc_nuovariga)
                flexFatture.NextCurrentCol = 0
            Else
                If flexFatture.Columns(SessionState.AppState.RowLimits(ActionKind)).Visible Then
                    flexFatture.NextCurrentCol = SessionState.AppState.RowLimits(ActionKind)
                Else
                    flexFatture.NextCurrentCol = 0
                End If
            End If
        Else
            RecalculateTotals(False)

            ' A value of -1 means no target has been set, so the target defaults to the next
            ' column on the same row. The loop then moves past hidden columns and past the last
            ' column, wrapping to column 0 of the next row and never going beyond the last grid
            ' row.
            If loc_flex.OnEnterGoNextCol Then
                If loc_flex.NextCurrentRow = -1 Then loc_flex.NextCurrentRow = loc_riga
                If loc_flex.NextCurrentCol = -1 Then loc_flex.NextCurrentCol = loc_colonna + 1

                While loc_flex.NextCurrentCol > loc_flex.ColumCount - 1 OrElse Not loc_flex.Columns(loc_flex.NextCurrentCol).Visible
                    loc_flex.NextCurrentCol += 1
                    If loc_flex.NextCurrentCol > loc_flex.ColumCount - 1 Then
                        loc_flex.NextCurrentCol = 0
                        loc_flex.NextCurrentRow += 1
                        If loc_flex.NextCurrentRow > loc_flex.RowCount - 1 Then loc_flex.NextCurrentRow = loc_flex.RowCount - 1
                    End If
                End While

                If loc_flex.NextCurrentCol > loc_flex.ColumnCount - 1 Then
                    loc_flex.NextCurrentCol = 0
                    loc_flex.NextCurrentRow += 1
                    If loc_flex.NextCurrentRow > loc_flex.RowCount - 1 Then loc_flex.NextCurrentRow = loc_flex.RowCount - 1
                End If
            End If
        End If
    End Sub

    Private Sub HandleKeyDown( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs _
        ) Handles flexFatture.KeyDown

    End Sub

End Class
End Namespace
