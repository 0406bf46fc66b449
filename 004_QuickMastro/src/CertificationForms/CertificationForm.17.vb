' Event handlers for the certification form: they limit which grid cells can be edited, normalise
' edited cells, print the certifications grid in sections and export it to an xls file. Printing
' copies FlexCertificazioni into a backup grid (FlexA) and a working grid (FlexTmp), then loops:
' it cuts FlexTmp at the first "PT01" row, prints that part, restores FlexTmp from the backup and
' drops the printed rows. PrinterName is kept on the form, so only the first section goes through
' the path that picks a printer. Editing a registry cell normalises it, reloads the current row
' into the fields and saves, in that order.
Imports System.IO
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports QuickMastro
Imports Resources2


Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form


#Region "  EVENTI CONTROLLI  "


    ''' <summary>
    ''' Cancels editing only for columns 1–3, so column 0 and columns 4 and up stay editable; for
    ''' example, column 2 is blocked but column 0 is not.
    ''' </summary>
    Private Sub RestrictCellEditingFromColumnFour(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexLavAutonomi.CellBeginEdit
        If e.ColumnIndex < 4 And e.ColumnIndex <> 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub PrintCertifications(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ' The license check runs before anything is read or printed, so a failed check leaves the
        ' grids and the printer untouched.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(356818), False) = False Then Exit Sub

        Data.BatchRunner.RunUnorderedBatch("", True)

        ' The fields below are read by key between sx_Go(1) and sx_Close, so any new read must
        ' stay between these two calls.
        sx_Go(1)

        Dim Codice, Cognome, Nome, CodiceFiscale, CodiceFiscale2, TipoSoggetto As String

        TipoSoggetto = sx_GetString(StringTable.GetString2(79050)).Trim
        Cognome = sx_GetString(StringTable.GetString2(104080)).Trim
        Codice = sx_GetString(StringTable.GetString2(104088)).Trim
        Nome = sx_GetString(StringTable.GetString2(104096)).Trim
        CodiceFiscale = sx_GetString(StringTable.GetString2(104104)).Trim
        CodiceFiscale2 = sx_GetString(StringTable.GetString2(104112)).Trim
        Dim Dato1 As String = sx_GetString(StringTable.GetString2(104120)).Trim
        Dim Dato2 As String = sx_GetString(StringTable.GetString2(104130)).Trim
        Dim Dato3 As String = sx_GetString(StringTable.GetString2(104140)).Trim

        sx_Close()

        Dim Intestazione As String

        Intestazione = "COD.: " & Codice & " - " & Cognome & StringTable.GetString2(59918) & Nome & _
        StringTable.GetString2(480) & CodiceFiscale & StringTable.GetString2(480) & CodiceFiscale2

        Dim sbc As Boolean = True
        Dim NroCol As Integer = 1

        Dim LineToSearch As String = ""
        Dim SarebbeCoCoPro As String = ""
        Dim tipo As String = ""
        Dim DaCercare As String = ""

        Dim stampante As String = ""

        tipo = Trim(TipoSoggetto) & StringTable.GetString2(2238) & Trim(Nome) & StringTable.GetString2(480) & CodiceFiscale
        SarebbeCoCoPro = ""
        LineToSearch = StringTable.GetString2(104234) & Cognome & StringTable.GetString2(104250) & Codice & StringTable.GetString2(59918)

        Dim DileoFile As String = Path.GetTempFileName().Replace(StringTable.GetString2(268014), StringTable.GetString2(268026))

        Dim FlexA As New UC_FLEXGRID.UC_DataGridView

        ' FlexA keeps a full copy of the remaining rows, because FlexTmp is cut down before each
        ' print and must be restored afterwards.
        FlexA.Clone(FlexCertificazioni)

        FlexTmp.Clone(FlexCertificazioni)

        Dim endL As Integer = FlexCertificazioni.RowCount - 1
        Dim r As Integer = 0

        Dim gr As ClassPrintGriglia
nextP:
        ' With "PT01" at row 10, RowCount becomes 10 so rows 0–9 are printed, and r = 10 is kept
        ' for the removal below.
        r = FlexTmp.RowCount - 1
        ' Only the first row whose trimmed column 0 equals "PT01" ends the section; if there is
        ' none, r stays on the last row and the whole grid prints in one pass.
        For c = 0 To FlexTmp.RowCount - 1

            If Trim(FlexTmp.TextMatrix(c, 0)) = (Trim("PT01")) Then
                r = c
                FlexTmp.RowCount = c
                Exit For
            End If
        Next

        NroCol = 0

        gr = New ClassPrintGriglia(FlexTmp, False, Nothing, NroCol, "")

        ' On the first pass PrinterName is empty, so Print(True) runs and its return value is
        ' stored; later passes set that printer and landscape before calling Print(False).
        If PrinterName <> "" Then
            gr.PrintDocument1.PrinterSettings.PrinterName = PrinterName
            gr.PrintDocument1.PrinterSettings.DefaultPageSettings.Landscape = True
            gr.Print(False)
        Else
            PrinterName = gr.Print(True)
        End If

        ' Truncating RowCount dropped the rows after the marker, so FlexTmp is rebuilt from the
        ' backup before the printed rows are removed.
        FlexTmp.Clone(FlexA)

        ' Removes rows 0 to r, which is r+1 rows and includes the marker: with "PT01" at row 10,
        ' eleven rows go and the next section starts after the marker.
        For a = 0 To r
            FlexTmp.RemoveItem(0)
        Next

        ' The loop goes on only while more than one row is left, and FlexA is updated so the next
        ' pass restores from the shortened grid; a single leftover row ends the loop without being
        ' printed.
        If FlexTmp.RowCount - 1 > 0 Then
            FlexA.Clone(FlexTmp)
            GoTo nextP
        End If

    End Sub

    ''' <summary>
    ''' In the registry grid, columns 0–2 are read-only and columns 3 and up can be edited.
    ''' </summary>
    Private Sub RestrictCellEditingFromColumnThree(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexAnagrafica.CellBeginEdit
        If e.ColumnIndex < 3 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ExportCertifications(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click

        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(356818), False) = False Then Exit Sub

        Dim smfd As SaveFileDialog
        smfd = New SaveFileDialog()

        'Crea il nome della sessione di lavoro

        smfd.FileName = SessionState.AppState.DefaultFileName & "_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        smfd.Filter = "Grid 'xls' (*.xls)|*.xls"
        smfd.Title = "Esporta griglia"

        ' From here on, an error in the dialog or the export moves on to the next statement
        ' instead of stopping the handler.
        On Error Resume Next

        Dim risC As DialogResult
        risC = smfd.ShowDialog()

        ' The export needs both an OK result and a non-blank file name.
        If risC = DialogResult.OK And smfd.FileName.Trim <> "" Then
            ' The user is asked to open the file only when the export reports success, and the
            ' question defaults to No.
            If CsvSupport.ExcelExport.ExportGridToFile(smfd.FileName, FlexCertificazioni, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                Dim Rs As MsgBoxResult = MsgBoxOverrides.MsgBox("Visualizzo il file creato ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro")
                If Rs = MsgBoxResult.Yes Then AmountTools.AppHelpers.OpenFileExternally(smfd.FileName, "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Normalises the edited cell according to its column; more than one block can apply to the
    ''' same column, and later blocks see the values written by earlier ones.
    ''' </summary>
    Private Sub FormatLavoroAutonomoCell(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexLavAutonomi.CellEndEdit

        With Me.flexLavAutonomi

            Dim sss As String
            Dim dss As Decimal

            'qualifica

            If e.ColumnIndex = 4 Then
                ' Column 4 is trimmed, uppercased and cut to two characters, so " cox" becomes
                ' "CO".
                sss = UCase(Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)))
                If Len(sss) > 2 Then sss = Mid(sss, 1, 2)
                .TextMatrix(e.RowIndex, e.ColumnIndex) = sss
            End If

            'riga

            If e.ColumnIndex = 0 Then
                ' Val reads the leading digits, so "12abc" becomes "12" and a blank cell becomes
                ' "0".
                Dim RigaT As Integer = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))
                .TextMatrix(e.RowIndex, e.ColumnIndex) = Trim(Str(RigaT))
            End If

            '29/01/2010

            If e.ColumnIndex = 5 Then

                Dim NumX As Integer = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))
                Dim MessX As String

                ' The year in column 5 cannot be later than the value in txtAnnoCU; a later year
                ' is replaced by that text.
                If NumX > Val(Me.txtAnnoCU.Text) Then
                    MessX = "La data indicata non può essere posteriore all'anno contabile: " & Str(NumX)
                    MsgBoxOverrides.MsgBox(MessX, MsgBoxStyle.Critical, "QuickMastro")
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Me.txtAnnoCU.Text
                End If

            End If

            If e.ColumnIndex = 5 Then
                Dim CQU As String = UCase(Trim(.TextMatrix(e.RowIndex, 4)))
                Dim CODV As String = Trim(.TextMatrix(e.RowIndex, 6))

                ' This check runs after the limit above, so a value that was reset is checked
                ' again. For qualifier "CO" or "CC", or for the other listed codes, a year outside
                ' 2002–2040 is replaced by characters 7–10 of the current date-time text; Str
                ' gives a leading space, as in " 2015".
                If CQU = "CO" Or CQU = "CC" Or CQU = StringTable.GetString2(342) Or CODV = StringTable.GetString2(8578) Then
                    Dim ris As Integer
                    ris = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))
                    If ris < 2002 Or ris > 2040 Then
                        ris = Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))
                    End If
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Str(ris)
                End If

            End If

            'codice fiscale

            If e.ColumnIndex = 6 Then

                Dim m As String

                m = UCase(Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)))

                .TextMatrix(e.RowIndex, e.ColumnIndex) = m

            End If

            ' For columns 7–45, the listed text columns are only uppercased and all others become
            ' two-decimal amounts; Val stops at a comma, so "12,50" is formatted from 12.
            If e.ColumnIndex > 6 And e.ColumnIndex <= 45 Then

                If e.ColumnIndex = 9 Or e.ColumnIndex = 32 Or e.ColumnIndex = 33 Or e.ColumnIndex = 34 Or e.ColumnIndex = 35 Or e.ColumnIndex = 36 Or e.ColumnIndex = 39 Then

                    Dim strT As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)).ToUpper

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = strT

                Else
                    dss = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Formatting.AmountFormatter.FormatDecimalPlaces(dss, 2)
                End If


            End If

            If e.ColumnIndex = 36 Then

                Dim R1 As String

                ' Column 36 is reduced to its first character after uppercasing; the added space
                ' makes a blank cell become a single space instead of an empty string.
                R1 = Mid((Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)).ToUpper & Space(1)), 1, 1)

                .TextMatrix(e.RowIndex, e.ColumnIndex) = R1

            End If

            ' Columns above 45 follow the same rule as columns 7–45, with a different list of text
            ' columns.
            If e.ColumnIndex > 45 Then

                If e.ColumnIndex = 52 Or e.ColumnIndex = 71 Or e.ColumnIndex = 72 Or e.ColumnIndex = 73 Or e.ColumnIndex = 74 Or e.ColumnIndex = 101 Or e.ColumnIndex = 105 Then

                    Dim strT As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)).ToUpper

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = strT

                Else
                    dss = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Formatting.AmountFormatter.FormatDecimalPlaces(dss, 2)
                End If


            End If

        End With

    End Sub

    ''' <summary>
    ''' Fills row 0 with sample values: from column 10 onwards each cell gets the first three
    ''' characters of its header. The ten-space padding keeps Substring valid for short headers, and
    ''' the Try lets one failing column be skipped without stopping the loop.
    ''' </summary>
    Private Sub SetLavoroAutonomoHeaders(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpostaValoriProve.Click

        Dim flx As UC_DataGridView

        flx = Me.flexLavAutonomi

        Dim i As Integer

        For i = 10 To (flx.ColumCount - 1)

            Try
                Dim ss As String = flx.Columns(i).HeaderText & Space(10)
                flx.TextMatrix(0, i) = ss.Substring(0, 3)
            Catch ex As Exception

            End Try

        Next

        ' Columns 4–6 are set after the loop and are not touched by it, which starts at column 10;
        ' column 5 gets "DATA " followed by the archive key.
        flx.TextMatrix(0, 4) = StringTable.GetString2(342)
        flx.TextMatrix(0, 5) = "DATA " & SessionState.AppState.ArchiveKey
        flx.TextMatrix(0, 6) = StringTable.GetString2(8578)

        flx = Nothing
    End Sub

    Private Sub HandleCellEventPlaceholder(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexLavAutonomi.CellContentClick

    End Sub

    Private Sub SelectAnagraficaCurrentRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexAnagrafica.CellClick


        ' The row is loaded only when a current cell exists and its row index lies within the
        ' grid.
        If Me.flexAnagrafica.CurrentCell Is Nothing Then Exit Sub

        Dim rig As Integer

        rig = Me.flexAnagrafica.CurrentCell.RowIndex

        If rig >= 0 And rig <= Me.flexAnagrafica.RowCount - 1 Then
            Call FillFieldsFromGridRow(rig)
        End If

    End Sub

    Private Sub NormalizeAnagraficaCell(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexAnagrafica.CellEndEdit

        Dim ss As String

        With Me.flexAnagrafica

            If e.ColumnIndex = 9 Then

                ss = UCase(Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)))

                If ss <> "M" And ss <> "F" Then
                    ss = ""
                End If

                .TextMatrix(e.RowIndex, e.ColumnIndex) = ss

            End If

            If e.ColumnIndex = 8 Then

                Dim s9 As String

                s9 = UCase(Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)))

                ' Column 8 keeps only "M", "S" or one value from the string table; any other value
                ' is cleared, as in column 9, which keeps only "M" or "F".
                If s9 <> "M" And s9 <> StringTable.GetString2(46092) And s9 <> "S" Then
                    s9 = ""
                End If


                .TextMatrix(e.RowIndex, e.ColumnIndex) = s9

            End If

            ' Every edited column is uppercased, including columns 8 and 9, which are already
            ' normalised.
            .TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(.TextMatrix(e.RowIndex, e.ColumnIndex))

        End With

        ' The values are normalised before the current row is reloaded and saved; passing Nothing
        ' works because that handler reads only the grid's current cell.
        SelectAnagraficaCurrentRow(Nothing, Nothing)

        SaveRecordToApollo()

    End Sub

    Private Sub OnInvalidatedRefresh(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles FlexCertificazioni.Invalidated
        ' Any invalidation of the certifications grid repaints the whole form.
        Me.Refresh()
    End Sub

    Private Sub ShowPendingAlerts(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Each status is reset to 0 before its message is shown, so each alert appears once for
        ' each status change; status 3 shows LastSequence in the message.
        If Me.ImportStatus = 3 Then
            Me.ImportStatus = 0
            MsgBoxOverrides.MsgBox("ERRORE! Hai inserito un soggetto (" & Me.LastSequence & ") a cui non hai specificato un codice!", MsgBoxStyle.Exclamation, "QuickMastro")
        End If

        If Me.ImportStatus = 5 Then
            Me.ImportStatus = 0
            MsgBoxOverrides.MsgBox("Per proseguire occorre confermare il soggetto!", MsgBoxStyle.Exclamation, "QuickMastro")
        End If

    End Sub

    Private Sub UpdateFormTitle(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The title shows LastSequence as it is when the form loads.
        Me.Text = "Certificazioni Uniche Intermediario: " & Me.LastSequence

    End Sub


#End Region


End Class
End Namespace
