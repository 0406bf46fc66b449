' Imports a semicolon-separated accounts file into the Apollo tables, and checks and prepares a
' movements file alongside it. The flexConti grid is the shared scratch space. It first holds the
' movements, and any amount above AppState.Increment is cut into chunk rows. It is then cleared
' and refilled with the accounts, one account per row. For each account row the code validates the
' type, finds or creates an account code in the tertiary area and rewrites that record; rows
' carrying one of two DaVs codes also get a detail record in the primary area under the same code.
' BatchRunner must open the areas before any seek, every abort inside the row loop closes all
' areas first, and ImportMovements runs only after the loop has closed them.
Imports System.IO
Imports AmountTools
Imports ApolloFormatting
Imports CodeValues
Imports Connections
Imports CsvSupport
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountImport3
    Partial Friend Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The variables declared at the top live for the whole method, so values such as Bradip,
        ''' codice, Descrizione, Partita and residuo keep whatever the previous grid row left in
        ''' them until a branch for the current row assigns them again.
        ''' </summary>
        Private Sub Importazione()
            Dim CReco As String
            ' Both input paths are checked before any table or grid is touched, so a missing file
            ' ends the import with nothing changed.
            If Not File.Exists(txtPercorsoConti.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(556404) & txtPercorsoConti.Text, MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Not File.Exists(txtPercorsoMovimenti.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(556450) & txtPercorsoMovimenti.Text, MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            Dim UltimoNumero As String
            ' Reads one field from the first record of the table the batch helper opens and closes
            ' it again, so no work area is left open while the grid is being prepared.
            BatchRunner.OpenReportAmountColumnTable("", True)
            Apollo.ApolloAPI.sx_Go(1)
            UltimoNumero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129660)).Trim()
            Apollo.ApolloAPI.sx_Close()
            Dim TipoConto, DesC, DaVs, CodMastro As String
            Dim CollegaRapidoConto As Boolean
            Dim semaforo1 As Boolean
            Dim semaforo As Boolean
            Dim semaforo2 As Boolean
            Dim CodRiga, DesA, codBudget, prefisso, chiave, desTrovata, stringa, ctadavs, Vediamo, DiffAnno, desEsistente, Netturnodue As String
            Dim Bradip, codice, Descrizione, Partita, residuo As String
            Dim strdata, numProt, Anno_documento, descrizione_documento, datainiziale, datafinale, FrmDoc, ToDoc As String
            Dim rifdoc1, rifdoc2, rifdoc3, rifdoc4, rifallude, ctadoc, contopartita, contoritenuta As String
            Dim propri1, propri2, propri3, propriadata, propriaaccos, propdati1, propdati2, propdati3, propidati4 As String
            Dim documento3, documento2, documento1, descrizione3, descrizione2, descrizione1 As String
            Dim des3, des2, des1, mov3, mov2 As String
            Dim i As Integer
            With flexConti
                .FixedRows = 0
                .FixedCols = 0
                .ColumCount = 50
                .Clear()
                ' The movements file goes into the grid with ';' as the field separator, replacing
                ' whatever the grid held; the rows are then rewritten in place.
                ExcelExport.LoadFileIntoGrid(txtPercorsoMovimenti.Text, flexConti, False, ";"c)
                i = 0
                ' The scan restarts from row 0 after every RemoveItem, because a deletion shifts
                ' the later rows up and a plain increment would skip the row that moved into
                ' position i. For example, rows A, blank, blank, B end as A, B.
                Do Until i > .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) = "" Then
                        .RemoveItem(i)
                        i = 0
                    Else
                        i = i + 1
                    End If
                Loop
                ' This runs after blank-key rows are dropped, so a file whose rows all have an
                ' empty first column counts as empty.
                If .RowCount = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(129744) & txtPercorsoMovimenti.Text & StringTable.GetString2(129766), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Exit Sub
                End If
                ' Fewer than six columns stops the import, since the codes, the description and
                ' both amount columns 4 and 5 are read for every row.
                If .ColumCount < 6 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(129786) & txtPercorsoConti.Text & StringTable.GetString2(556492), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' VB evaluates the For upper bound once, when the loop starts. Chunk rows added
                ' during the pass are therefore never revisited and never split a second time.
                For i = 0 To .RowCount - 1
                    ' Only amounts whose magnitude is above AppState.Increment are split; an
                    ' amount at or below it stays on its original row unchanged.
                    If Math.Abs(Val(.TextMatrix(i, 4))) > AppState.Increment Then
                        Dim Codc As String
                        Dim Cod As String
                        Dim Des As String
                        Dim Coda As String
                        Dim ImportoDA As Decimal
                        Dim ImportoA As String
                        Dim Data As String
                        Dim nData As String
                        ' The cells are copied out before the source row is blanked, because the
                        ' chunk rows are rebuilt from these copies. The blanked row stays in the
                        ' grid with an empty key.
                        Codc = .TextMatrix(i, 0)
                        Cod = .TextMatrix(i, 1)
                        Des = .TextMatrix(i, 2)
                        Coda = .TextMatrix(i, 3)
                        ImportoDA = Val(.TextMatrix(i, 4))
                        ImportoA = .TextMatrix(i, 4)
                        Data = Str(Val(.TextMatrix(i, 6)))
                        nData = .TextMatrix(i, 7)
                        .TextMatrix(i, 0) = ""
                        .TextMatrix(i, 1) = ""
                        .TextMatrix(i, 2) = ""
                        .TextMatrix(i, 3) = ""
                        .TextMatrix(i, 4) = ""
                        .TextMatrix(i, 5) = ""
                        .TextMatrix(i, 6) = ""
                        .TextMatrix(i, 7) = ""
                        ' NormalizeCode runs before the ten-character fill-in, so the length tests
                        ' below see the normalized codes.
                        Cod = AppHelpers.NormalizeCode(Cod)
                        Codc = AppHelpers.NormalizeCode(Codc)
                        ' When one code is empty and the other has exactly ten characters, the
                        ' empty one takes the other's value, so every chunk row carries both
                        ' codes.
                        If Codc = "" And Len(Cod) = 10 Then Codc = Cod
                        If Cod = "" And Len(Codc) = 10 Then Cod = Codc
                        ' Each pass subtracts one Increment and adds a full-Increment row. Once
                        ' the remainder is at or below Increment, it becomes the last row. With
                        ' Increment 100, an amount of 250 gives rows 100, 100, 50, and 200 gives
                        ' 100, 100. The chunks always sum to the original amount, and the loop
                        ' runs at least once because the amount is above Increment.
                        If ImportoDA > 0 Then
                            Do
                                ImportoDA = ImportoDA - AppState.Increment
                                ' Fields are joined with the string-table separator in the grid's
                                ' column order. Column 4 holds the chunk and column 5 is left
                                ' empty between the two consecutive separators.
                                .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & AppState.Increment & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                If ImportoDA <= AppState.Increment Then
                                    .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & ImportoDA & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            ' Every case except a positive amount lands
                            ' here, and the chunks are written to column 5 as absolute values, so
                            ' the sign is carried by the column and not by the number.
                            ImportoDA = Math.Abs(ImportoDA)
                            Do
                                ImportoDA = ImportoDA - AppState.Increment
                                .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AppState.Increment & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                If ImportoDA <= AppState.Increment Then
                                    .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & StringTable.GetString2(11550) & ImportoDA & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                    Exit Do
                                End If

                            Loop
                        End If
                    End If


                    ' When this runs, a row already split on column 4 has had columns 0 to 7
                    ' blanked. Its column 5 reads as 0, so only rows whose column 4 stayed within
                    ' Increment can be split here.
                    If Math.Abs(Val(.TextMatrix(i, 5))) > AppState.Increment Then
                        Dim Codc As String
                        Dim Cod As String
                        Dim Des As String
                        Dim Coda As String
                        Dim ImportoDA As Decimal
                        Dim Data As String
                        Dim nData As String
                        Codc = .TextMatrix(i, 0)
                        Cod = .TextMatrix(i, 1)
                        Des = .TextMatrix(i, 2)
                        ' Unlike the column-4 branch, the codes are used as read, with no
                        ' NormalizeCode and no ten-character fill-in.
                        ImportoDA = Val(.TextMatrix(i, 5))
                        Coda = .TextMatrix(i, 3)
                        Data = Val(.TextMatrix(i, 6))
                        nData = .TextMatrix(i, 7)
                        .TextMatrix(i, 0) = ""
                        .TextMatrix(i, 1) = ""
                        .TextMatrix(i, 2) = ""
                        .TextMatrix(i, 3) = ""
                        .TextMatrix(i, 4) = ""
                        .TextMatrix(i, 5) = ""
                        .TextMatrix(i, 6) = ""
                        .TextMatrix(i, 7) = ""

                        ' A positive column-5 amount stays in column 5, and a negative one is
                        ' written to column 4 as its absolute value, mirroring the column-4
                        ' branch. For example, -250 with Increment 100 becomes column-4 rows of
                        ' 100, 100 and 50.
                        If ImportoDA > 0 Then
                            Do
                                ImportoDA = ImportoDA - AppState.Increment
                                .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AppState.Increment & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                If ImportoDA <= AppState.Increment Then
                                    .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & StringTable.GetString2(11550) & ImportoDA & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            ImportoDA = Math.Abs(ImportoDA)
                            Do
                                ImportoDA = ImportoDA - AppState.Increment
                                .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & AppState.Increment & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                If ImportoDA <= AppState.Increment Then
                                    .AddItem(Codc & StringTable.GetString2(11550) & Cod & StringTable.GetString2(11550) & Des & StringTable.GetString2(11550) & Coda & StringTable.GetString2(11550) & ImportoDA & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Data & StringTable.GetString2(11550) & nData, -1)
                                    Exit Do
                                End If
                            Loop
                        End If
                    End If
                Next

                ' Sorting on column 0 brings the chunk rows, added at the bottom, next to the
                ' other rows with the same key.
                .Sort_Manuale(New Integer() {0}, ComponentModel.ListSortDirection.Ascending, 0)
            End With
            With flexConti
                .FixedRows = 0
                .FixedCols = 0
                .ColumCount = 50
                ' The same grid is now cleared and refilled from the accounts file. From here on
                ' each row describes one account rather than a movement.
                .Clear()
                .RowCount = 0
                ExcelExport.LoadFileIntoGrid(txtPercorsoConti.Text, flexConti, False, ";"c)
                ' Later steps read column indices up to 41 for each row, so the grid is widened to
                ' at least 45 columns and those cells exist, blank, even for short rows.
                If flexConti.ColumnCount < 7 Then flexConti.ColumnCount = 7
                Dim NRiga, NColonna As Integer
                NRiga = .RowCount - 1
                NColonna = .Cols - 1
                .Cols = .Cols + 1
                If .Cols < 45 Then .Cols = 45

                ' These batch calls run before any seek on ReportOutputTextArea, ReportTertiaryTableArea or
                ' PrimaryPosition in the row loop.
                BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
                labeltop.Text = StringTable.GetString2(130008)
                Me.Text = StringTable.GetString2(130072)
                ' The progress frame is shown at its first step before the long row loop begins.
                ' The label gives the value as a percentage of ProgressBar.Maximum.
                ProgressBar.Value = 1
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                ProgressBar.Refresh()
                frameBarradistato.Visible = True

                ' indice counts rows from 1 and righetotali + 1 is the row count.
                ' vecchiapercentuale starts at -1, so the first row always triggers a repaint.
                Dim indice As Integer = 1
                Dim righetotali As Integer = .RowCount - 1
                Dim percentuale As Integer = 0
                Dim vecchiapercentuale As Integer = -1

                For i = 0 To .RowCount - 1

                    If indice > 1 Or Not vecchiapercentuale = percentuale Then
                        ' Example with 200 rows: row 1 gives Int(0.5) = 0, raised to 1; row 3
                        ' gives 1; row 4 gives 2; row 200 gives 100. The clamp keeps the bar
                        ' between 1 and 100.
                        percentuale = Int((indice / (righetotali + 1)) * 100)
                        If percentuale = 0 Then percentuale = 1
                        If percentuale > 100 Then percentuale = 100
                        ' The bar and both labels are repainted only when the whole-number
                        ' percentage changes, so the form refreshes about a hundred times at most,
                        ' however many rows there are.
                        If Not percentuale = vecchiapercentuale Then
                            ProgressBar.Maximum = 100
                            ProgressBar.Value = percentuale
                            labeltop.Text = StringTable.GetString2(130072)
                            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            vecchiapercentuale = percentuale
                            Me.Refresh()
                        End If
                    End If

                    ' A row with a blank code is skipped entirely and only advances the counter.
                    ' Otherwise the code is written back to the grid trimmed and upper-cased.
                    CodRiga = UCase(Trim(.TextMatrix(i, 0)))
                    If Not CodRiga = "" Then
                        .TextMatrix(i, 0) = CodRiga
                        ' Column 1 goes to DesC, 2 to TipoConto, 3 to DaVs, 4 to CodMastro and 5
                        ' to DesA. All but CodMastro are upper-cased, so they compare directly
                        ' with the string-table codes used below.
                        DesC = UCase(Trim(.TextMatrix(i, 1)))
                        TipoConto = UCase(Trim(.TextMatrix(i, 2)))
                        DaVs = UCase(Trim(.TextMatrix(i, 3)))
                        CodMastro = Trim(.TextMatrix(i, 4))
                        DesA = UCase(Trim(.TextMatrix(i, 5)))
                        CollegaRapidoConto = False


                        ' TipoConto must be one of four string-table codes. Not binds tighter than
                        ' And, and And tighter than Or, so the test reads as "blank, or none of
                        ' the four". A bad type closes every area and stops the import, and rows
                        ' already committed stay written.
                        If TipoConto = "" Or Not TipoConto = StringTable.GetString2(46) And Not TipoConto = StringTable.GetString2(94) And Not TipoConto = StringTable.GetString2(100) And Not TipoConto = StringTable.GetString2(58) Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(556624) & TipoConto & StringTable.GetString2(556678) & DesC & StringTable.GetString2(556702), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        ' A DaVs value that does not fit the row's type only warns. OK keeps the
                        ' row and Cancel closes all areas and stops. The pairs checked are DaVs
                        ' entry 58 with type entry 46, and DaVs entry 330 with type entry 94.
                        If DaVs = StringTable.GetString2(58) And Not TipoConto = StringTable.GetString2(46) Then

                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & DesC & StringTable.GetString2(151080), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(556796), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Exit Sub
                            End If
                        End If

                        If DaVs = StringTable.GetString2(330) And Not TipoConto = StringTable.GetString2(94) Then

                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & DesC & StringTable.GetString2(151174), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Exit Sub
                            End If
                        End If

                        ' CollegaRapidoConto marks rows whose DaVs is one of the two codes. Only
                        ' those rows have their stored type replaced by the DaVs code and get the
                        ' extra primary-area record further down.
                        If DaVs = StringTable.GetString2(58) Or DaVs = StringTable.GetString2(330) Then CollegaRapidoConto = True
                        ' semaforo starts True and is cleared only when the user declines a
                        ' differing description. It gates the primary-area write at the end of the
                        ' row, not the tertiary-area write.
                        semaforo = True
                        codBudget = ""
                        ' A linked row with reference text looks for an existing primary record
                        ' under the key prefix + DesA, and the prefix depends on which of the two
                        ' DaVs codes the row carries.
                        If Not DesA = "" And (DaVs = StringTable.GetString2(58) Or DaVs = StringTable.GetString2(330)) Then
                            If DaVs = StringTable.GetString2(58) Then
                                prefisso = StringTable.GetString2(16796)
                            Else
                                prefisso = StringTable.GetString2(16802)
                            End If
                            chiave = prefisso & DesA
                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                            If Apollo.ApolloAPI.sx_Seek(chiave) <> 0 Then
                                codBudget = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(103644)).Trim()
                                desTrovata = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim()
                                ' Both descriptions are padded with spaces and cut to 50
                                ' characters, so trailing blanks and anything past position 50 are
                                ' ignored. For example, "ABC" and "ABC   " compare equal.
                                If Not Mid(desTrovata & Space(50), 1, 50) = Mid(DesC & Space(50), 1, 50) Then
                                    ' With chkAggiornaConti checked, a differing description is
                                    ' accepted silently. Otherwise the user decides, and No keeps
                                    ' the found code but skips rewriting the primary record.
                                    If chkAggiornaConti.Checked = True Then
                                        semaforo = True
                                    Else
                                        If DaVs = StringTable.GetString2(58) Then
                                            stringa = StringTable.GetString2(130724)
                                        Else
                                            stringa = StringTable.GetString2(122776)
                                        End If
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(130742) & stringa & StringTable.GetString2(1866) & DesC & StringTable.GetString2(130752) & desTrovata & StringTable.GetString2(130886), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                            semaforo = True
                                        Else
                                            semaforo = False
                                        End If
                                    End If

                                Else
                                    semaforo = True
                                End If
                            Else
                                codBudget = ""
                            End If

                        End If

                        ' A code found by the primary lookup is reused as Bradip. Its tertiary
                        ' record supplies codice, Descrizione, Partita and residuo and stays
                        ' current, so the writes after the search update it. If that record is
                        ' missing, only a message is shown and the row goes on with the blanked
                        ' values.
                        If Not codBudget = "" Then
                            semaforo1 = True
                            Bradip = codBudget
                            codice = ""
                            Descrizione = ""
                            Partita = ""
                            residuo = ""
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            If Apollo.ApolloAPI.sx_Seek(Bradip) = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & Bradip & StringTable.GetString2(131100), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            Else
                                codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136)).Trim()
                                Descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148)).Trim()
                                Partita = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254324)).Trim()
                                residuo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254346)).Trim()
                            End If
                            ' This second seek only reports a missing primary record; the
                            ' linked-record write below seeks the code again on its own.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            If Apollo.ApolloAPI.sx_Seek(Bradip) = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & Bradip & StringTable.GetString2(131160), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            End If

                        Else
                            ' Without a code from the primary lookup, the tertiary table is
                            ' searched by description. The seek key is DesC padded to 45
                            ' characters, and the matching records are then walked in order.
                            semaforo1 = False
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                            If Apollo.ApolloAPI.sx_Seek(Mid(DesC & Space(45), 1, 45)) <> 0 Then
                                Do
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Bradip = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532)).Trim()
                                    desTrovata = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim())
                                    ctadavs = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542)).Trim())
                                    ' A record matching on 50 characters is reused when it has the
                                    ' same DaVs code as the row, or whenever the row has neither
                                    ' code. In those cases semaforo1 stays False and no new code
                                    ' is made. A match carrying a different code falls through to
                                    ' the checks below.
                                    If Mid(desTrovata & Space(50), 1, 50) = Mid(DesC & Space(50), 1, 50) Then
                                        If (DaVs = StringTable.GetString2(58) And ctadavs = StringTable.GetString2(58)) Or (DaVs = StringTable.GetString2(330) And ctadavs = StringTable.GetString2(330)) Then
                                            DesA = Trim(.TextMatrix(i, 5))
                                            ' DesA is re-read here in its original case and
                                            ' strdata comes from column 6. Both are compared with
                                            ' the matched primary record, and a mismatch asks the
                                            ' user; No closes all areas and stops the import.
                                            strdata = Trim(.TextMatrix(i, 6))
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                            If Apollo.ApolloAPI.sx_Seek(Bradip) <> 0 Then
                                                Vediamo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131222)).Trim()
                                                DiffAnno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131230)).Trim()
                                                ' Each comparison is skipped when either side is
                                                ' blank, so an empty file cell or an empty stored
                                                ' field never prompts.
                                                If Not Trim(strdata) = "" And Not Vediamo = "" Then
                                                    If Not Trim(strdata) = Vediamo Then
                                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & Bradip & StringTable.GetString2(480) & desTrovata & StringTable.GetString2(131368) & strdata & StringTable.GetString2(131388) & Space(7) & StringTable.GetString2(480) & DesC & StringTable.GetString2(131368) & Vediamo & StringTable.GetString2(131434), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                            Apollo.ApolloAPI.sx_CloseAll()
                                                            Exit Sub
                                                        End If
                                                    End If

                                                End If
                                                If Not DesA = "" And Not DiffAnno = "" Then

                                                    If Not Trim(DesA) = DiffAnno Then
                                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & Bradip & StringTable.GetString2(480) & desTrovata & StringTable.GetString2(131368) & DesA & StringTable.GetString2(131388) & Space(7) & StringTable.GetString2(480) & DesC & StringTable.GetString2(131368) & DiffAnno & StringTable.GetString2(131434), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                            Apollo.ApolloAPI.sx_CloseAll()
                                                            Exit Sub
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            semaforo1 = False
                                            Exit Do
                                        End If
                                        If Not DaVs = StringTable.GetString2(330) And Not DaVs = StringTable.GetString2(58) Then

                                            semaforo1 = False
                                            Exit Do
                                        End If
                                    End If
                                    ' The walk stops at the first record whose full description
                                    ' differs from DesC, or at end of file. Either way semaforo1
                                    ' becomes True and a new account code is built.
                                    If Not desTrovata = DesC Then
                                        semaforo1 = True
                                        Exit Do
                                    End If
                                    Apollo.ApolloAPI.sx_Skip(1)

                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                        semaforo1 = True
                                        Exit Do

                                    End If
                                Loop
                            Else
                                semaforo1 = True
                            End If
                            If semaforo1 = True Then

                                ' A seven-character master code is cut to its first three
                                ' characters, which fits the 3 + 4 layout of the codes built
                                ' below. A code that is still not three characters long stops the
                                ' import with a message.
                                If CodMastro.Length = 7 Then CodMastro = CodMastro.Substring(0, 3)

                                If Not CodMastro = "" And Len(CodMastro) = 3 Then
                                    ' The master record is sought in the output-text area using
                                    ' whatever order that area already has. Its codice,
                                    ' Descrizione, Partita and residuo are written into the new
                                    ' tertiary record later.
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                                    If Apollo.ApolloAPI.sx_Seek(CodMastro) <> 0 Then
                                        codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131688)).Trim()
                                        Descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131700)).Trim()
                                        Partita = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254324)).Trim()
                                        residuo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254346)).Trim()
                                        ' The candidate is the three-character master code plus a
                                        ' starting suffix from the string table. A pass either
                                        ' appends a blank record carrying the candidate, or reuses
                                        ' an existing record whose description equals a
                                        ' string-table marker. Otherwise characters 4 to 7 go to
                                        ' IncrementNumber and the next candidate is tried. A
                                        ' result of -1 closes all areas and ends the import
                                        ' without a message.
                                        Bradip = CodMastro & StringTable.GetString2(131712)
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        Do
                                            If Not Apollo.ApolloAPI.sx_Seek(Bradip) Then
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(Bradip))
                                                Exit Do
                                            End If
                                            desEsistente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim()
                                            If desEsistente = StringTable.GetString2(127722) Then
                                                Exit Do
                                            End If
                                            Netturnodue = AmountFormatter.IncrementNumber(Mid(Bradip, 4, 4), False)
                                            If Val(Netturnodue) = -1 Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                Exit Sub
                                            End If
                                            Bradip = CodMastro & Netturnodue
                                        Loop

                                    Else
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) & CodMastro & StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                        Exit Sub
                                    End If

                                Else
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131890) & DesC & StringTable.GetString2(131986), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Exit Sub
                                End If

                            End If

                        End If
                        ' Column 6 is saved into strdata before it is overwritten with the row's
                        ' account code, so the primary-area write below still receives the file's
                        ' original value. Afterwards the grid row holds Bradip in column 6.
                        strdata = Trim(.TextMatrix(i, 6))
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        .TextMatrix(i, 6) = Bradip
                        ' Here the current tertiary record is filled with the upper-cased
                        ' description, the type, and the four values taken from the master or from
                        ' the found record, and its numeric fields are zeroed. A code found
                        ' through the primary lookup also sets semaforo1, so its record is
                        ' rewritten the same way.
                        If semaforo1 = True Then
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(UCase(DesC)))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                            ' TipoConto is written first and, for linked rows, replaced at once by
                            ' the row's DaVs code. A linked account therefore stores one of the
                            ' two DaVs codes as its type.
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(TipoConto))
                            If CollegaRapidoConto = True Then

                                If DaVs = StringTable.GetString2(58) Then
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))
                                Else
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(330)))
                                End If

                            End If
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127594), 0)
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127614), 0)
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(codice))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(Descrizione))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(Partita))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(residuo))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(132046), 0)
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
                            Apollo.ApolloAPI.sx_Commit()
                        End If

                        ' Linked rows whose description change was not declined get a primary
                        ' record keyed by Bradip. It is filled from DesC, the saved strdata and
                        ' grid columns 5 and 7 to 41.
                        If CollegaRapidoConto = True And semaforo = True Then
                            DesA = UCase(Trim(.TextMatrix(i, 5)))
                            numProt = Trim(.TextMatrix(i, 7))
                            Anno_documento = Trim(.TextMatrix(i, 8))
                            descrizione_documento = Trim(.TextMatrix(i, 9))
                            datainiziale = Trim(.TextMatrix(i, 10))
                            datafinale = Trim(.TextMatrix(i, 11))
                            FrmDoc = Trim(.TextMatrix(i, 12))
                            ToDoc = Trim(.TextMatrix(i, 13))
                            rifdoc1 = Trim(.TextMatrix(i, 14))
                            rifdoc2 = Trim(.TextMatrix(i, 15))
                            rifdoc3 = Trim(.TextMatrix(i, 16))
                            rifdoc4 = Trim(.TextMatrix(i, 17))
                            rifallude = Trim(.TextMatrix(i, 18))
                            ctadoc = Trim(.TextMatrix(i, 19))
                            contopartita = Trim(.TextMatrix(i, 20))
                            contoritenuta = Trim(.TextMatrix(i, 21))
                            propri1 = Trim(.TextMatrix(i, 22))
                            propri2 = Trim(.TextMatrix(i, 23))
                            propri3 = Trim(.TextMatrix(i, 24))
                            propriadata = Trim(.TextMatrix(i, 25))
                            propriaaccos = Trim(.TextMatrix(i, 26))
                            propdati1 = Trim(.TextMatrix(i, 27))
                            propdati2 = Trim(.TextMatrix(i, 28))
                            propdati3 = Trim(.TextMatrix(i, 29))
                            propidati4 = Trim(.TextMatrix(i, 30))
                            documento3 = Trim(.TextMatrix(i, 31))
                            documento2 = Trim(.TextMatrix(i, 32))
                            documento1 = Trim(.TextMatrix(i, 33))
                            descrizione3 = Trim(.TextMatrix(i, 34))
                            descrizione2 = Trim(.TextMatrix(i, 35))
                            descrizione1 = Trim(.TextMatrix(i, 36))
                            des3 = Trim(.TextMatrix(i, 37))
                            des2 = Trim(.TextMatrix(i, 38))
                            des1 = Trim(.TextMatrix(i, 39))
                            mov3 = Trim(.TextMatrix(i, 40))
                            mov2 = Trim(.TextMatrix(i, 41))
                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            semaforo2 = False
                            ' A missing key appends a blank record. An existing record is updated
                            ' with its indexes closed first, and semaforo2 later closes the area
                            ' and repeats the batch run from before the loop, so the area is set
                            ' up again for the following rows.
                            If Apollo.ApolloAPI.sx_Seek(Bradip) = 0 Then
                                Apollo.ApolloAPI.sx_AppendBlank()
                            Else
                                Apollo.ApolloAPI.sx_CloseIndexes()
                                semaforo2 = True
                            End If

                            ' Several values are upper-cased before writing (FrmDoc, numProt,
                            ' rifallude, ctadoc, rifdoc1, des2, des3). contopartita goes through
                            ' DataHelper.EncodeField, and one field receives a fixed string-table
                            ' value.
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(Bradip))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(DesC))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(strdata))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(Anno_documento))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(descrizione_documento))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31632), 1024, ByteConverter.ToDefaultBytes(datainiziale))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(datafinale))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31600), 1024, ByteConverter.ToDefaultBytes(DesA))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(UCase(FrmDoc)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(CReco))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(numProt)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132088), 1024, ByteConverter.ToDefaultBytes(UCase(rifallude)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132102), 1024, ByteConverter.ToDefaultBytes(UCase(ctadoc)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132118), 1024, ByteConverter.ToDefaultBytes(UCase(rifdoc1)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132132), 1024, ByteConverter.ToDefaultBytes(rifdoc2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132142), 1024, ByteConverter.ToDefaultBytes(rifdoc3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132162), 1024, ByteConverter.ToDefaultBytes(rifdoc4))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132184), 1024, ByteConverter.ToDefaultBytes(ToDoc))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(contopartita)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85588), 1024, ByteConverter.ToDefaultBytes(contoritenuta))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132194), 1024, ByteConverter.ToDefaultBytes(propri1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132216), 1024, ByteConverter.ToDefaultBytes(propri2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132238), 1024, ByteConverter.ToDefaultBytes(propri3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132260), 1024, ByteConverter.ToDefaultBytes(propriadata))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132282), 1024, ByteConverter.ToDefaultBytes(propriaaccos))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132296), 1024, ByteConverter.ToDefaultBytes(propdati1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132310), 1024, ByteConverter.ToDefaultBytes(propdati2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132324), 1024, ByteConverter.ToDefaultBytes(propdati3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94300), 1024, ByteConverter.ToDefaultBytes(propidati4))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(documento3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(documento2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94042), 1024, ByteConverter.ToDefaultBytes(documento1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94084), 1024, ByteConverter.ToDefaultBytes(descrizione3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94108), 1024, ByteConverter.ToDefaultBytes(descrizione2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94064), 1024, ByteConverter.ToDefaultBytes(descrizione1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94212), 1024, ByteConverter.ToDefaultBytes(UCase(des2)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(85458), 1024, ByteConverter.ToDefaultBytes(des1))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(mov3))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(mov2))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94190), 1024, ByteConverter.ToDefaultBytes(UCase(des3)))
                            ' One commit stores the whole record after all the replaces.
                            Apollo.ApolloAPI.sx_Commit()
                            If semaforo2 = True Then
                                Apollo.ApolloAPI.sx_Close()
                                LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
                                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                            End If
                        End If
                    End If
                    ' Each row ends with the tertiary area selected, whatever area the branches
                    ' above left selected.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    indice = indice + 1
                Next
                ' Every work area is closed once all rows are processed, before the movements step
                ' runs.
                Apollo.ApolloAPI.sx_CloseAll()
            End With
            ImportMovements()
            ' The progress frame is hidden only on this normal path; every earlier Exit Sub leaves
            ' it as it was.
            frameBarradistato.Visible = False
        End Sub
    End Class
End Namespace
