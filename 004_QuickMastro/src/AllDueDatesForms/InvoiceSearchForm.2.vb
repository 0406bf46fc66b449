' Shows customer due-date rows for a date range in the FlexConti grid and lets the user act on
' individual rows. On load the form sizes itself to the main screen and sets up a two-column
' placeholder grid. ShowForPeriod sets the dates and filter boxes, rebuilds the grid with
' PopulateGrid and copies the result into a grid supplied by the caller, without showing the form.
' The restore button clears two fields on each "Insoluto" row's record, and on a matching record
' in a second file, then rebuilds the grid. Several methods read fixed grid columns (0, 2, 10, 13,
' 15, 16), so they depend on the layout PopulateGrid produces.
Imports Apollo
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports AmountTools
Imports ControlTheming
Imports Connections
Imports DocumentLauncher
Imports SessionState
Imports ApolloFormatting

Namespace AllDueDatesForms
Partial Friend Class InvoiceSearchForm
    Inherits Form

    Public WithEvents btnTotali As Button

    ''' <summary>
    ''' StatusBar1 exists only after InitializeComponent has built the controls, so styling must
    ''' come second.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Runs the search while the form stays hidden and returns the result by resizing FConti to
    ''' FlexConti's row and column counts and copying every cell through TextMatrix. p_Clicked
    ''' becomes IncludePaid, and the filters are forced to customers only, with pending and settled
    ''' rows included.
    ''' </summary>
    Public Sub ShowForPeriod(ByVal p_Data1 As String, ByVal p_Data2 As String, ByRef FConti As UC_FLEXGRID.UC_DataGridView, Optional ByVal p_Clicked As Boolean = False)
        Me.Visible = False
        mskData1.Text = p_Data1
        mskData2.Text = p_Data2

        DateFromText = p_Data1
        DateToText = p_Data2

        IncludePaid = p_Clicked

        chkNoScadenzePending.CheckState = CheckState.Checked
        chkShowSaldate.CheckState = CheckState.Checked
        chkFornitori.CheckState = CheckState.Unchecked
        chkMovGen.CheckState = CheckState.Unchecked
        chkClienti.CheckState = CheckState.Checked

        ' The copy below reads whatever FlexConti holds at that moment, so the grid must be
        ' rebuilt first.
        Call PopulateGrid()

        Me.Visible = False
        Dim X As Integer
        Dim Y As Integer
        With FlexConti
            FConti.RowCount = .RowCount
            FConti.ColumnCount = .ColumnCount
            For Y = 0 To .RowCount - 1
                For X = 0 To .ColumnCount - 1
                    FConti.TextMatrix(Y, X) = .TextMatrix(Y, X)
                Next
            Next Y
        End With
    End Sub

    ''' <summary>
    ''' Sets the start date to the same day and month one year before the end date. For example,
    ''' "15/03/2024" becomes "15/03/" &amp; "2023" = "15/03/2023", with ToString("0000") keeping the
    ''' year at four digits. The end date is taken unchanged.
    ''' </summary>
    Public Sub SetDefaultPeriod()
        DateFromText = Mid(AppState.CurrencyCode, 1, 6) & (Val(Mid(AppState.CurrencyCode, 7, 4)) - 1).ToString("0000")
        DateToText = AppState.CurrencySymbol

        mskData1.Text = DateFromText
        mskData2.Text = DateToText

        Me.Text = My.Resources.resString_NB1351
        labelCliForni.Text = My.Resources.resString_NB1352
    End Sub

    Private Sub ToggleDetailColumns(sender As Object, e As EventArgs) Handles CheckDettaglioFT.CheckStateChanged
        ' Column 24 is the highest index touched here, so with 24 or fewer columns, such as the
        ' placeholder layout from InitializeGrid, the checkbox has no effect.
        If FlexConti.Cols > 24 Then

            ' Columns 3 and 21 to 24 are always shown or hidden together.
            If CheckDettaglioFT.CheckState = CheckState.Checked Then
                FlexConti.ColHidden(3) = False
                FlexConti.ColHidden(21) = False
                FlexConti.ColHidden(22) = False
                FlexConti.ColHidden(23) = False
                FlexConti.ColHidden(24) = False
            Else
                FlexConti.ColHidden(3) = True
                FlexConti.ColHidden(21) = True
                FlexConti.ColHidden(22) = True
                FlexConti.ColHidden(23) = True
                FlexConti.ColHidden(24) = True
            End If
        End If

    End Sub

    Private Sub ConfirmAndProcessEntries(sender As Object, e As EventArgs) Handles cmdRipristina.Click
        Dim Riga As Integer
        Dim Numero_Elementi As Integer = 0
        Dim Numero As Integer
        Dim Esito As Integer
        Dim TipoRigaDoc As String
        Dim aux As String
        Dim TipoDoc As String
        Dim NumDoc As String
        Dim DataDoc As String
        Dim Serie As String
        Dim TipoPag As String
        Dim DataSca As String
        Dim Importo As String
        Dim Banca As String
        Dim DataIncasso As String
        Dim CodCliFor As String
        Dim Effetto As String
        Dim InsolCliFor As String
        Dim InsolCliForFlag As String
        Dim Position As String
        Dim NewPosition As String

        ' The first pass only counts rows with "S" in column 16 and "Insoluto" in column 0, so no
        ' warning or question is shown when nothing would change.
        With FlexConti
            If .RowCount >= 1 Then
                For Riga = 0 To .RowCount - 1
                    TipoRigaDoc = .TextMatrix(Riga, 16)
                    aux = Trim(.TextMatrix(Riga, 0))
                    If TipoRigaDoc = "S" And aux = "Insoluto" Then
                        Numero_Elementi = Numero_Elementi + 1
                    End If
                Next
            End If
        End With

        If Numero_Elementi = 0 Then
            MsgBox("Nessun ''Insoluto'' definito!", MsgBoxStyle.Information, "ATTENZIONE")
            Exit Sub
        End If

        MsgBox("Questa procedura ripristina ''l'ordinamento'' originale degli insoluti in ordine di data di scadenza!!" & Chr(13) & "Con questo ordinamento viene ''TENTATO'' (non è affatto detto che riesuisca!) la " & Chr(13) & "''CORRISPONDENZA'' del primo insoluto con la prima scadenza insoluta, dello stesso documento, risvegliata..." & Chr(13) & "senza gruppi...! (Es. Prima scadenza di pagamento pagata e seconda scadenza pagamento insoluta)! " & Chr(13) & "''POTREBBE'' crearci dei problemi con la stampa solleciti!", MsgBoxStyle.Information, "ATTENZIONE")

        ' vbDefaultButton2 makes No the default, so pressing Enter cancels the whole procedure.
        If MsgBox("Questa procedura riorganizza, ''in automatico'', gli ''insoluti'' con data scadenza originale ASSOCIANDOLA" & Chr(13) & "all'ordine originale del documento. Vuoi proseguire ugualmente?", vbQuestion + vbYesNo + vbDefaultButton2, "ATTENZIONE") = vbYes Then
            With FlexConti
                For Riga = 0 To .RowCount - 1
                    TipoRigaDoc = .TextMatrix(Riga, 16)
                    aux = Trim(.TextMatrix(Riga, 0))
                    If TipoRigaDoc = "S" And aux = "Insoluto" Then

                        ' If the database cannot be opened, the row is skipped entirely, including
                        ' the second-file step below.
                        If BatchRunner.DB_OpenDB(, True) Then
                            Call sx_CloseIndexes()

                            ' Column 10 holds the record number that positions the cursor.
                            Numero = Val(FlexConti.TextMatrix(Riga, 10))

                            Call sx_Go(Numero)

                            TipoDoc = sx_GetString("TipoDoc")
                            NumDoc = sx_GetString("NumDoc")
                            DataDoc = sx_GetString("Data")
                            Effetto = sx_GetString("Effetto").Trim
                            ' InsCliFor is read before it is blanked, so its year is still
                            ' available for the comparison after the commit.
                            InsolCliFor = sx_GetString("InsCliFor")
                            Serie = sx_GetString("Serie")
                            TipoPag = sx_GetString("TipoPag")
                            DataSca = Trim(sx_GetString("DataSca"))
                            Importo = sx_GetString("Importo")
                            Banca = sx_GetString("Banca2")
                            DataIncasso = sx_GetString("DataInc")
                            InsolCliForFlag = sx_GetString("InsCliForFlag")
                            CodCliFor = sx_GetString("CodCli")
                            NewPosition = sx_GetString("Rata")
                            Position = sx_GetString("RefStudioNotVisibleOnGrid").Trim

                            ' The flag is emptied and InsCliFor is set to five spaces, then
                            ' committed and closed before the other file is opened.
                            Call sx_Replace("InsCliForFlag", 1024, ByteConverter.ToDefaultBytes(""))
                            Call sx_Replace("InsCliFor", 1024, ByteConverter.ToDefaultBytes(Space(5)))

                            Call sx_Commit()
                            Call sx_Close()

                        Else
                            Continue For
                        End If

                        ' Characters 7 to 10 are compared as years. For example, "10/11/2023"
                        ' against "05/02/2024" gives 2023 < 2024, so the second file is updated
                        ' too. An empty or short InsCliFor gives Val = 0, which also passes.
                        If Val(Mid(InsolCliFor, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then

                            ' Esito = 0 means the file opened; otherwise the seek is skipped but
                            ' sx_Close still runs.
                            Call BatchRunner.LocateAndOpenFile(Esito, Str(Val(AppState.ClientNote) - 1))
                            If Esito = 0 Then
                                Call sx_SetOrder(sx_TagArea("KardDoccgs"))

                                ' The key is TipoDoc & NumDoc & Serie forced to exactly three
                                ' characters & trimmed Effetto. For example, Serie "A" becomes "A
                                ' " and "ABCD" becomes "ABC". Only a nonzero seek result counts as
                                ' a match.
                                If sx_Seek(TipoDoc & NumDoc & Mid(Serie & Space(3), 1, 3) & Trim(Effetto)) <> 0 Then

                                    ' Indexes are closed after the seek and before the update, as
                                    ' in the first step.
                                    Call sx_CloseIndexes()

                                    Call sx_Replace("InsCliForFlag", 1024, ByteConverter.ToDefaultBytes(""))
                                    Call sx_Replace("InsCliFor", 1024, ByteConverter.ToDefaultBytes(Space(5)))

                                    Call sx_Commit()

                                End If
                            End If

                            Call sx_Close()

                        End If
                    End If
                Next Riga
            End With

            ' After every row is processed, RunProcess runs, the grid is rebuilt and the selection
            ' moves to the last row.
            Call LicenseVerifier.RunProcess(AppState.ButtonSelectText, False, False, False)
            Call PopulateGrid()
            FlexConti.Visible = True
            FlexConti.Row = FlexConti.RowCount - 1
        End If

    End Sub

    ''' <summary>
    ''' Opens the document of the current row, but only when a row is selected, the grid has more
    ''' than 10 columns, column 15 equals AppState.ClientNote and column 13 holds a positive number.
    ''' </summary>
    Private Sub ValidateSelectedRow()
        Dim TipoParName As String
        Dim clifor As String
        Dim Numero As String
        With FlexConti
            If .CurrentCell Is Nothing Then Exit Sub
            If .CurrentCell.RowIndex < 0 Then Exit Sub
            ' More than 10 columns tells a populated result grid apart from the two-column
            ' placeholder.
            If .ColumnCount > 10 Then
                Numero = .TextMatrix(.CurrentCell.RowIndex, 13)
                clifor = .TextMatrix(.CurrentCell.RowIndex, 2)
                TipoParName = .TextMatrix(.CurrentCell.RowIndex, 15)
            Else
                MsgBox("Non sei posizionato su nessuna riga oppure la tua tabella è senza dati.", vbInformation, "ATTENZIONE")
                Exit Sub
            End If
        End With
        If TipoParName <> AppState.ClientNote Then
            MsgBox("La tua selezione non porta a documenti di ''CLIENTE''.", vbInformation, "")
            Exit Sub
        End If
        If Val(Numero) > 0 Then
            Call DocumentDispatcher.OpenDocumentLoop(Numero)
        End If
    End Sub

    Private Sub SizeToMainScreen()
        ' Height is the main screen height less 60, and width is capped at 1700 before
        ' PositionForm places the form at 0,0.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1700 Then Me.Width = 1700
        Dim objRectangle As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub OnActivatedCheckRows(sender As Object, e As EventArgs) Handles MyBase.Activated
        If FlexConti.RowCount = 1 Then
        End If
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form is sized before the grid is built.
        Call SizeToMainScreen()
        Call InitializeGrid()
    End Sub

    Private Sub InitializeGrid()
        ' IncludePaid starts false here, independent of any earlier ShowForPeriod call.
        IncludePaid = False
        With FlexConti
            ' A fixed-width font keeps text columns aligned.
            .DefaultCellStyle.Font = New Font("Courier New", 10, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", 10)
            .RowHeadersDefaultCellStyle.Font = New Font("Courier New", 10)

            .SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd
            .AllowUserToOrderColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' ReadOnly is False, but with EditProgrammatically cells change only from code, not by
            ' typing.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            .ColumnCount = 1
            .RowCount = 0
            .ClearMergeCells(-1)
            .BorderStyle = BorderStyle.FixedSingle
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False

            ' Placeholder layout: two columns with column 0 hidden, then three rows added and row
            ' 0 selected.
            .Cols = 2

            .RowCount = 0
            .FixedRows = 0
            .FixedCols = 0

            .ColHidden(0) = True
            .ColWidth(1) = 1000

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter

            .AddItem("DATA_ELABORAZIONE", -1)
            .AddItem("NO|", -1)
            .AddItem("NO|", -1)
            .RowSel = 0
            .Row = 0

            .ScrollBars = ScrollBars.Both
            .RowTemplate.Height = 28

            ' Automatic sorting is enabled after the columns exist, so clicking any header sorts
            ' by that column.
            For Each objColonna As DataGridViewColumn In .Columns
                objColonna.SortMode = DataGridViewColumnSortMode.Automatic
            Next
            .Visible = True
        End With
        Me.Refresh() ' Forza il Refresh del Form
    End Sub
End Class
End Namespace
