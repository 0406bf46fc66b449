' Lists stored records in a grid, lets the user mark them by key, and then either deletes the
' marked records or writes a text into them. ImportaDati scans the table area opened through
' BatchRunner. For each record with a blank HOnote, and optionally a matching account in
' HOoggetto, it adds a header row when HOsoggetto changes, followed by detail rows cut from
' fixed-width Venote fields. CellClick toggles a "*" in column 0 on every row that shares the
' clicked row's column 1 key. cmdCancella and cmdImporta reopen the table, seek each marked key
' through the "chiave" order and act on the run of records with that HOsoggetto. The cpreq field
' links the calls: ImportaDati sets it, and cmdImporta and cmdFiltro read it.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Apollo
Imports QuickMastro
Imports Data
Imports ControlTheming
Imports Calculation
Imports Formatting
Imports SessionState
Imports ApolloFormatting
Imports AccountLookup
Imports Billing.InvoiceEntry
Imports Resources2

Namespace AccountImport5
Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Private locDatacheck(3000) As String ' ------  VARIABILI PER LA GESTIONE DELLA GRIGLIA  ------
    ''' <summary>
    ''' cpreq keeps the promo argument of the most recent ImportaDati call, so a later filter reload
    ''' or write uses the same text.
    ''' </summary>
    Private cpreq, ncorsoj As String ' ------  VARIABILI UTILIZZATE PER RICHIAMARE IL QUESTORE  ------

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Substring(0, 6) throws if CurrencyCode has fewer than six characters. The result
        ' prefills the first date box, whose characters 1-2, 4-5 and 7-10 ImportaDati later cuts
        ' out.
        mskData1.Text = AppState.CurrencyCode.Substring(0, 6) & StringTable.GetString2(203362)
        mskData2.Text = AppState.CurrencySymbol
    End Sub

    Private Sub ImportForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call AgenteForm() ' ------  DIMENSIONO LA FORM  ------
    End Sub

    Private Sub AgenteForm()

        '------------------------------------------
        '   VARIABILI FORM
        '------------------------------------------
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        ' Height leaves 60 pixels of the main screen free. Width follows the screen but is capped
        ' at 1400 by the next line.
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1400 Then Me.Width = 1400
        AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub
    ' ------  ELIMINAZIONE PROMEMORIA  ------*
    Private Sub cmdCancella_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
        Dim vchiave, clienteselezionato As String
        Dim x As Integer

        With FlexGrid

            ' An empty grid skips both the confirmation and the delete, and the form stays open.
            If .RowCount > 0 Then
                ' One confirmation covers every marked row. Declining leaves the table untouched
                ' and the form open.
                If MsgBoxOverrides.MsgBox("Attenzione, stai per eliminare un messaggio! Continuare?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

                    Call BatchRunner.OpenReportExtraColumnACTable(StringTable.GetString2(70), True)
                    ' The "chiave" order is set so that the Seek below finds the first record for
                    ' a key, and Skip then walks the records that follow it.
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("chiave"))
                    ' ------  CANCELLO IL RECORD RELATIVO AL PROMEMORIA  ------
                    For x = 0 To .RowCount - 1

                        If .TextMatrix(x, 0) = "*" Then
                            clienteselezionato = Trim(.TextMatrix(x, 1))
                            ' The seek runs before the Do While condition is tested. Every marked
                            ' row with the same key seeks again.
                            vchiave = Trim(.TextMatrix(x, 1))
                            If ApolloAPI.sx_Seek(vchiave) <> 0 Then
                                ' Deletes consecutive records as long as HOsoggetto still equals
                                ' the marked key. Each delete is committed on its own before the
                                ' cursor moves on.
                                Do While ApolloAPI.sx_GetString("HOsoggetto").Trim = clienteselezionato
                                    Call ApolloAPI.sx_Delete()
                                    Call ApolloAPI.sx_Commit()

                                    Call ApolloAPI.sx_Skip(1)
                                    If ApolloAPI.sx_Eof()  Then Exit Do
                                Loop
                            End If
                        End If
                    Next

                    ' Pack runs once, after all deletes for every marked key, and the area is then
                    ' closed before the form closes.
                    Call ApolloAPI.sx_Pack()
                    Call ApolloAPI.sx_Close()

                    Me.Close()

                End If
            End If

        End With

    End Sub

    ' ------  RIMOZIONE PROMEMORIA  ------
    Private Sub cmdImporta_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImporta.Click

        With FlexGrid
            Dim x, conta As Integer
            Dim clienteprec As String
            Dim vchiave As String

            ' Unlike the delete, this path asks for no confirmation and always closes the form at
            ' the end.
            conta = 0
            Call BatchRunner.OpenReportExtraColumnACTable(StringTable.GetString2(70), True)
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("chiave"))

            clienteprec = ""

            For x = 0 To .RowCount - 1

                If .TextMatrix(x, 0) = "*" Then
                    vchiave = Trim(.TextMatrix(x, 1))
                    ' A header row and its detail rows share the same column 1 key and are marked
                    ' together. Comparing with the previous marked key means a group is seeked
                    ' only once. Example: marked rows with keys A, A, A, B give two seeks.
                    If vchiave <> clienteprec Then
                        clienteprec = vchiave
                        If ApolloAPI.sx_Seek(vchiave) <> 0 Then
                            Do While True
                                ' Stops at the first record whose HOsoggetto differs from the key,
                                ' so only the contiguous run found by the seek is written.
                                If ApolloAPI.sx_GetString("HOsoggetto").Trim <> vchiave Then Exit Do
                                ' Only records with a blank HOnote get the text. These are the
                                ' same records ImportaDati lists.
                                If ApolloAPI.sx_GetString("HOnote").Trim = "" Then
                                    ' cpreq comes from the last ImportaDati call. The new-entry
                                    ' path passes an empty promo, so after it this writes empty
                                    ' text.
                                    Call ApolloAPI.sx_Replace(StringTable.GetString2(93306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cpreq)))
                                    Call ApolloAPI.sx_Commit()
                                End If
                                Call ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof()  Then Exit Do
                            Loop
                        End If
                    End If
                End If
            Next

            Call ApolloAPI.sx_Close()

        End With

        Me.Close()

    End Sub

    ' ------  ESCI  ------
    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' The key code is turned into a number so Escape can be compared with the Keys enum. The
        ' character is written back unchanged.
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '***
    '*** ------  VISUALIZZO LE SEGNALAZIONI RELATIVE AD UN CLIENTE  ------
    ' 
    Public Sub ImportaDati(ByVal cliente As String, ByVal promo As String)
        Dim xprog As Decimal
        Dim oggetto As String
        Dim Tipo As String
        Dim rientro As String
        Dim testata As String
        Dim uscita As String
        Dim dataoraora, dataoraorb As String
        Dim clienteprec As String
        Dim progprec As String
        Dim totaleoraria, cliente1, cliente2 As String
        Dim totale As String
        Dim valtotale As Decimal
        Dim traudataora As String
        Dim valore1, valore2 As String
        Dim x As Integer
        Dim y As Object
        Dim recs As Integer
        Dim nrecord As Object
        Dim note As String
        Dim noteprec As String
        Dim dappuntamento As String
        Dim strsql As String
        Dim data1 As String
        Dim fuori As Object
        Dim x_data, xdataInizio, xdataFine As String
        Dim datainizio, datafine As String

        ' The grid stays hidden while rows are added and is shown again at the end of the method.
        FlexGrid.Visible = False
        cpreq = promo
        ncorsoj = cliente
        mskConto.Text = cliente

        '------------------------------------------
        '   IMPOSTAZIONE FLEXGRID
        '       SEGUIRE ESATTAMENTE QUESTO ORDINE
        '------------------------------------------
        With FlexGrid
            Dim dimfont As Integer = 10
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), dimfont - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), dimfont - 1)
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), dimfont)

            .FixedRows = 1
            .FixedCols = 0
            ' Rows are removed first so that each call rebuilds the list from scratch instead of
            ' appending to the previous result.
            .RowCount = 0

            ' Seven columns. Header rows fill all of them, while detail rows leave columns 2 and 3
            ' empty. Column 6 keeps its default width.
            .Cols = 7
            .Clear()
            .ClearMergeCells()

            .ColDataType(0) = GetType(Boolean)  'CheckBox
            .HeaderTextValue(0, StringTable.GetString2(47096))
            .HeaderTextValue(1, "Document")
            .HeaderTextValue(2, "Data")
            .HeaderTextValue(3, "Ora")
            .HeaderTextValue(4, "Note")
            .HeaderTextValue(5, "Utente")
            .HeaderTextValue(6, StringTable.GetString2(203572))

            .ColWidth(0) = 50
            .ColWidth(1) = 65
            .ColWidth(2) = 80
            .ColWidth(3) = 70
            .ColWidth(4) = 550
            .ColWidth(5) = 110

            .BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight

            .ExtendLastCol = False
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke ' ------  modalita edit presenza campo nota  ------
            ' Single-cell selection lets CellClick read eventArgs.RowIndex as the row to toggle.
            .SelectionMode = DataGridViewSelectionMode.CellSelect ' ------  SOLO CELLA SELETIONATA  ------
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True ' ------  multiline  ------
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .OnEnterGoNextCol = True
            .ExtendLastCol = False

            ' Sorting is disabled because the rows rely on their insertion order: each header row
            ' is followed by its own detail rows.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        Call BatchRunner.RunOrderedPageBatch("", True)
        Call BatchRunner.OpenReportExtraColumnACTable("", True)

        ' The scan starts at the top of the area opened just above, in whatever order that area is
        ' set to.
        Call ApolloAPI.sx_GoTop()

        clienteprec = ""

        ' sostituisce step date picker
        xdataInizio = mskData1.Text
        xdataFine = mskData2.Text

        datainizio = StringTable.GetString2(1978) _
                & Mid(xdataInizio, 1, 2) _
                & StringTable.GetString2(684) _
                & Mid(xdataInizio, 4, 2) _
                & StringTable.GetString2(684) _
                & Mid(xdataInizio, 7, 4) _
                & StringTable.GetString2(1978)

        datafine = StringTable.GetString2(1978) _
                & Mid(xdataFine, 1, 2) _
                & StringTable.GetString2(684) _
                & Mid(xdataFine, 4, 2) _
                & StringTable.GetString2(684) _
                & Mid(xdataFine, 7, 4) _
                & StringTable.GetString2(1978)

        strsql = StringTable.GetString2(54522) & datainizio & StringTable.GetString2(54702)
        strsql = strsql & StringTable.GetString2(122810) & datafine & StringTable.GetString2(54702)

        ' One pass per record of the scan area. The loop ends on Eof, checked both at the top and
        ' after each Skip.
        Do While True

            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnACArea)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            ' The filter is trimmed here, so an argument made only of blanks behaves like an empty
            ' filter and lists every record with a blank HOnote.
            cliente = Trim(cliente)

            x_data = ApolloAPI.sx_GetString("HOsoggetto")
            data1 = ApolloAPI.sx_GetString("HOoggetto").Trim
            note = ApolloAPI.sx_GetString("HOnote").Trim
            oggetto = ApolloAPI.sx_GetString(StringTable.GetString2(93306)).Trim
            rientro = ApolloAPI.sx_GetString(StringTable.GetString2(29676)).Trim
            xprog = ApolloAPI.sx_GetDouble(StringTable.GetString2(61172))
            noteprec = ApolloAPI.sx_GetString(StringTable.GetString2(203572)).Trim

            Call DecimalFieldFormatter.FormatDecimalField(valtotale, totale, 15, 2)

            ' A record is shown only when HOnote is blank. With a non-empty cliente, HOoggetto
            ' must also equal it exactly.
            If note = "" And (cliente = "" Or cliente = data1) Then
                ' Grouping only compares with the previous shown record. A HOsoggetto value that
                ' comes back after a different one gets a second header row.
                If x_data <> clienteprec Then

                    ' HOoggetto is looked up as an account code in the ThirdCursor2 area to fetch
                    ' the short name shown in column 4 of the header row.
                    Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    ' If the seek fails, the message is shown and cliente1 is cleared before it
                    ' goes into the header row.
                    If ApolloAPI.sx_Seek(Trim(data1)) <> 0 Then
                        cliente1 = ApolloAPI.sx_GetString("ANsigla").Trim
                        cliente2 = ApolloAPI.sx_GetString("ANcliente")
                        totaleoraria = ApolloAPI.sx_GetString("ANtotaleoraria")
                        recs = 0
                    Else
                        MsgBoxOverrides.MsgBox("Codice " & data1, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        cliente1 = ""
                    End If

                    ' clienteprec changes only when a header row is added, so later records with
                    ' the same key add detail rows without another header.
                    clienteprec = x_data

                    ' ------  cliente dopo gestire il promemoria  ------
                    dappuntamento = StringTable.GetString2(48970) & x_data _
                    & vbTab & rientro _
                    & vbTab & data1 _
                    & vbTab & cliente1 _
                    & vbTab & totale _
                    & vbTab & noteprec

                    With FlexGrid
                        Dim indice As Integer = .AddItem(dappuntamento)
                    End With

                    ' fuori is set to 1 for each new header. The loop below still always reads 16
                    ' Venote fields, because y runs from 1 to 16 whatever fuori is.
                    fuori = 1

                End If

                ' The ThirdCursor2 seek above changed the selected area, so the scan area must be
                ' selected again before reading the Venote fields.
                Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnACArea)

                ' Example: with fuori = 16, x runs from 16 to 31 and y = 1 + (x - 16) goes from 1
                ' to 16.
                For x = fuori To fuori + 15

                    y = 1 + (x - fuori)

                    ' The field name is "Venote" followed by one character of y's text, picked by
                    ' the index read from the string table.
                    dataoraora = ApolloAPI.sx_GetString("Venote" & CStr(y.ToString()(CInt(StringTable.GetString2(498)))))

                    ' Fixed-width layout: characters 1-13 decide whether the slot is used at all,
                    ' 14-83 hold the text for column 4, and 84-99 hold the amount for column 5.
                    dataoraorb = Trim(Mid(dataoraora, 1, 13))
                    oggetto = Trim(Mid(dataoraora, 14, 70))

                    ' A slot whose first 13 characters are blank produces no row, so a record can
                    ' add anywhere from 0 to 16 detail rows.
                    If dataoraorb <> "" Then

                        ' The amount is read with Val and formatted with two decimals. Text that
                        ' does not start with a number reads as zero.
                        uscita = AmountFormatter.FormatDecimal(Val(Mid(dataoraora, 84, 16)), 2)

                        strsql = Mid(dataoraora, 100, 10)
                        ' Characters 100-109 decide whether characters 137-152 are formatted as an
                        ' amount or kept as raw text.
                        If Val(strsql) <> 0 Then
                            valore1 = AmountFormatter.FormatDecimal(Val(Mid(dataoraora, 137, 16)), 2)
                        Else : valore1 = Mid(dataoraora, 137, 16)
                        End If
                        valore2 = AmountFormatter.FormatDecimal(Val(Mid(dataoraora, 161, 7)), 2)
                        Tipo = Trim(Mid(dataoraora, 115, 5))
                        If Mid(dataoraora, 120, 1) = StringTable.GetString2(1580) Then
                            testata = StringTable.GetString2(1580)
                        Else : testata = StringTable.GetString2(16796)
                        End If
                        traudataora = AmountFormatter.FormatDecimal(Val(Mid(dataoraora, 121, 16)), AppState.PaymentTermsDays)
                        progprec = Trim(Mid(dataoraora, 153, 7))
                        If Mid(dataoraora, 160, 1) = StringTable.GetString2(1580) Then
                            dataoraorb = StringTable.GetString2(1580)
                        Else : dataoraorb = StringTable.GetString2(16796)
                        End If

                        ' Column 0 gets the same string table value that CellClick writes when it
                        ' clears a mark, so detail rows start unmarked. Column 1 carries the
                        ' parent's HOsoggetto, which ties them to their header for marking.
                        dappuntamento = StringTable.GetString2(1580) & Chr(9) & x_data & Chr(9) & Chr(9) & Chr(9) & oggetto & Chr(9) & uscita & Chr(9) & noteprec
                        Dim riga As Integer = FlexGrid.AddItem(dappuntamento)
                        ' The grey background sets detail rows apart from header rows across all
                        ' columns.
                        FlexGrid.CellBack(riga, 0, riga, FlexGrid.Cols - 1) = Color.WhiteSmoke

                        ' Detail rows are always added but only shown when chkDettaglio is
                        ' checked. Changing the box only takes effect on the next reload.
                        If Not chkDettaglio.Checked Then
                            FlexGrid.Rows(riga).Visible = False
                        End If

                    End If

                Next
            End If

            ' fuori grows by 15 for every record scanned, whether or not the record was shown.
            fuori = fuori + 15
            nrecord = nrecord + 1

            ' Select the scan area again before Skip, so the scan cursor moves and not ThirdCursor2.
            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnACArea)
            Call ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

        Loop

        ' This closes every open area, including ThirdCursor2.
        Call ApolloAPI.sx_CloseAll()

        FlexGrid.Visible = True

    End Sub

    '
    ' ------  GESTISCO IL MARCAGGIO DELLA SINGOLA RIGA  ------
    Private Sub FlexGrid_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGrid.CellClick
        '   INSERISCE IL SIMBOLO  * PER INDICARE IL CLIENTE DA CANCELLARE/MODIFICARE/RIPORTARE
        Dim loop1 As Integer
        Dim clienteloc, clienteselezionato As String

        ' Without a current cell there is no click to act on, and no marks change.
        If FlexGrid.CurrentCell Is Nothing Then Exit Sub

        With FlexGrid
            ' Clicking any cell uses column 1 of that row as the key. A header row and its detail
            ' rows share that key, so the whole group toggles together.
            clienteselezionato = Trim(.TextMatrix(eventArgs.RowIndex, 1))
            ' ------  SE CLIENTE GIà PRESENTE LO ELIMINO ------
            For loop1 = 0 To .RowCount - 1
                clienteloc = Trim(.TextMatrix(loop1, 1))
                ' Each matching row is flipped on its own: "*" is replaced by the string table
                ' value, and anything else becomes "*".
                If clienteloc = clienteselezionato Then
                    If Trim(.TextMatrix(loop1, 0)) = "*" Then
                        .TextMatrix(loop1, 0) = StringTable.GetString2(1580)
                    Else
                        .TextMatrix(loop1, 0) = "*"
                    End If
                End If
            Next
        End With

    End Sub

    Private Sub AddPromemoria_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddPromemoria.Click

        ' promemoria
        Dim f1 As New InvoiceEntryForm
        ' The dialog is modal. The grid is then rebuilt with no account filter and an empty promo,
        ' which also empties cpreq.
        f1.ShowDialog()
        f1.Dispose()
        ImportaDati("", "")

    End Sub

    Private Sub cmdFiltro_Click(sender As Object, e As EventArgs) Handles cmdFiltro.Click
        ' Reloads with the typed account as the HOoggetto filter and keeps the promo from the
        ' previous load.
        ImportaDati(mskConto.Text.Trim, cpreq)
    End Sub

    Private Sub mskConto_Validating(sender As Object, e As CancelEventArgs) Handles mskConto.Validating
        Dim oCliente As AccountLookupForm
        ' The description label is cleared first, so a blank account box leaves it empty and skips
        ' the lookup.
        lblDeskCliente.Text = ""

        If Trim(mskConto.Text) <> "" Then
            oCliente = New AccountLookupForm
            ' The lookup form takes its inputs from shared AppState fields and returns its results
            ' in them, so these must be set before LookupItemCode runs.
            AppState.CurrentCode = mskConto.Text.Trim
            AppState.CurrentDescription = "20015"
            AppState.pbo_proc_conn = False
            AppState.psngErrore = StringTable.GetString2(58)
            oCliente.ActionCode = StringTable.GetString2(58)

            ' controllo passaggio parametri
            If oCliente.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                ' "20015" is written just above. If LookupItemCode returns nothing and the
                ' description still holds that value, the search dialog is opened so the user can
                ' pick an account.
                If AppState.CurrentDescription = "20015" Then
                    'Cliente non trovato in anagrafica.
                    oCliente.ShowDialog(Me)
                End If
            End If
            oCliente.Close()
            oCliente.Dispose()
            ' The account box and label are refreshed from AppState, whether the value came from
            ' the direct lookup or from the dialog.
            mskConto.Text = AppState.CurrentCode
            lblDeskCliente.Text = AppState.CurrentDescription
        End If
    End Sub
End Class
End Namespace
