' Builds the two panels of the home menu form: an agenda grid filled from the DIARIO table through
' the Apollo query API, and a header of labels and check boxes taken from AppState and
' LicenseChecks. LoadAgendaGrid rebuilds the grid's columns on every call and sizes them to the
' grid's current width. It then builds a SQL query from the range combo, the reference date box
' and the two status check boxes, and loads, colours and sorts the rows. LoadHeaderInfo mostly
' reads shared state, but it also writes AppState.ANNO_PassaggioContabilita back without dashes.
' The _agendaLoading flag stops LoadAgendaGrid from starting again while a load is under way, and
' _agendaLoaded is set only after a load completes.
Imports SessionState
Imports AmountTools
Imports Activation
Imports LocalizedStrings

Namespace QuickMastro
Partial Public Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Header labels are filled by LoadHeaderInfo, except lblDataAttuale, which LoadAgendaGrid
    ''' writes on each load.
    ''' </summary>
    Public WithEvents lblPeriodo As Label
    Public WithEvents lblAnnoArchivi As Label
    Public WithEvents lblAnno As Label
    Public WithEvents lblAzienda As Label
    Public WithEvents lblPeriodoAttivo As Label
    Public WithEvents lblVersioneDBF As Label
    Public WithEvents lblLicenzaSoftware As Label
    Public WithEvents lblTitolareLicenza As Label
    Public WithEvents lblTRIAL As Label
    Public WithEvents lblDataAttuale As Label

    Private Sub LoadAgendaGrid()
        ' Re-entrancy guard: a call made during a load returns at once. The Finally block clears
        ' the flag even when the load throws, so one failed load does not block every later one.
        If _agendaLoading Then Exit Sub
        _agendaLoading = True
        Try

        ' The group box stays hidden while columns and rows are rebuilt, and the Finally block
        ' shows it again.
        GB_AGENDA.Visible = False
        Dim DataGridInizio As String = ""
        Dim DataGridFine As String = ""
        Dim Idx As Integer
        Dim Records As Long
        Dim Year As Integer
        Dim DataApp As String

        With flexAgenda
            .IsNewTable = False

            Dim myFontSize As Integer = 8

            .ColumnCount = 12
            .DefaultCellStyle.BackColor = Color.Snow
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(constFontGridStd, myFontSize)

            .ColumnHeadersDefaultCellStyle.Font = New Font(constFontGridStd, myFontSize)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .Clear()
            .ClearMergeCells(-1)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = 3
            .FixedRows = 1
            .ExtendLastCol = False
            .RowCount = 0
            .Cols = 13

            .Clear()

            Dim imgMapCol1 = New DataGridViewImageColumn
            imgMapCol1.Width = 55
            imgMapCol1.HeaderText = "Pic"
            imgMapCol1.Image = pictureClipMod.Image
            imgMapCol1.Name = "btnEdit"
            imgMapCol1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Columns.Add returns the new column's index. The three stored indexes are used again
            ' in the compact layout below to narrow these columns.
            _lastSelectedIndex = .Columns.Add(imgMapCol1)

            Dim imgMapCol2 = New DataGridViewImageColumn
            imgMapCol2.Width = 55
            imgMapCol2.HeaderText = ""
            imgMapCol2.Image = pictureClipDel.Image
            imgMapCol2.Name = "btnDel"
            _addColumnIndex = .Columns.Add(imgMapCol2)

            Dim imgMapCol3 = New DataGridViewButtonColumn

            imgMapCol3.Width = 60
            imgMapCol3.HeaderText = ""
            imgMapCol3.Text = "Apri"
            imgMapCol3.Name = "btnAnagrafica"

            ' At 1100 pixels or narrower the grid uses the compact layout, so the button text, the
            ' headers and most fixed widths shrink. The same threshold is tested again further
            ' down.
            If .Width <= 1100 Then
                imgMapCol3.DefaultCellStyle.Font = New Font(constFontGridStd, myFontSize - 1)
            End If
            _buttonColumnIndex = .Columns.Add(imgMapCol3)

            ' These casts expect text box columns at positions 3 to 5, and they cap how many
            ' characters can be typed into each.
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 5
            CType(.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 50
            CType(.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 10


            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "")
            .HeaderTextValue(2, "Data")
            .HeaderTextValue(3, "Ora")
            .HeaderTextValue(4, "Descrizione")
            .HeaderTextValue(5, "Tipo")
            .HeaderTextValue(6, "Note")
            .HeaderTextValue(7, "Ref")
            .HeaderTextValue(8, "COD")
            .HeaderTextValue(9, "Tipo")
            .HeaderTextValue(10, "DataSort")
            .HeaderTextValue(11, "TipoPromemoria")
            .HeaderTextValue(12, "Codice Anag")


            .ColDataType(2) = GetType(Date)
            .ColDataType(0) = GetType(Boolean)

            .ColWidth(2) = 60
            .ColWidth(3) = 40

            .ColWidth(7) = 45

            .ColWidth(10) = 70
            .ColWidth(11) = 90


            ' Wide layout keeps the standard header font and gives the description and note
            ' columns 300 and 500 pixels; the Else branch shrinks them to 200 and 350.
            If .Width > 1100 Then
                .ColWidth(0) = 40
                .ColWidth(1) = 40
                .ColWidth(5) = 60
                .ColWidth(9) = 50

                .ColWidth(4) = 300
                .ColWidth(6) = 500

                .ColWidth(8) = 80
                .ColWidth(12) = 40

                .ColumnHeadersDefaultCellStyle.Font = New Font(constFontGridStd, myFontSize)
            Else

                .ColumnHeadersDefaultCellStyle.Font = New Font(constFontGridStd, myFontSize - 1)

                .ColWidth(0) = 30
                .ColWidth(1) = 36
                .ColWidth(4) = 200
                .ColWidth(5) = 40
                .ColWidth(6) = 350
                .ColWidth(8) = 60
                .ColWidth(9) = 25
                .ColWidth(12) = 30

                .ColWidth(_addColumnIndex) = 32
                .ColWidth(_lastSelectedIndex) = 32
                .ColWidth(_buttonColumnIndex) = 40

            End If

            .Columns(3).DefaultCellStyle.Format = "mm:ss"

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter

            ' Columns 10 to 12 still receive row values but are not shown to the user.
            .ColHidden(10) = True
            .ColHidden(11) = True
            .ColHidden(12) = True

            .ColumnHeadersHeight = 30
            .RowTemplate.Height = 27
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End With

        lblDataAttuale.Text = "Data Attuale: " & AppState.CurrentDateTimeText
        ' Text starting with "TUTTI" leaves both bounds empty, so no date clause is added and
        ' every DIARIO row can load.
        If Mid(cmbNumEventi.Text & Space(5), 1, 5) = "TUTTI" Then
            DataGridInizio = ""
            DataGridFine = ""
        Else
            ' Otherwise the first two characters are read with Val as a day count, so "7 giorni"
            ' gives 7 and "30" gives 30.
            Dim txt As String = Mid(cmbNumEventi.Text & Space(3), 1, 2)
            Year = CInt(Val(Mid(cmbNumEventi.Text & Space(3), 1, 2)))
            ' The window is the date in txtDataAgenda minus and plus that many days; with 30 it
            ' spans 60 days centred on the chosen date.
            DataGridInizio = CStr(DateAdd("d", -Year, CDate(txtDataAgenda.Text)))
            DataGridFine = CStr(DateAdd("d", Year, CDate(txtDataAgenda.Text)))
        End If
        Data.BatchRunner.WaitForTertiaryUse("")

        Dim SQL As String = "SELECT * FROM DIARIO"
        If DataGridInizio <> "" Then
            ' The bound text comes from CStr of a Date and is cut at positions 1-2, 4-2 and 7-4,
            ' so this assumes a day, month, four-digit year layout in the current culture.
            Dim S_Inizio As String = Mid(DataGridInizio, 1, 2) & "-" & Mid(DataGridInizio, 4, 2) & "-" & Mid(DataGridInizio, 7, 4)
            Dim s_fine As String = Mid(DataGridFine, 1, 2) & "-" & Mid(DataGridFine, 4, 2) & "-" & Mid(DataGridFine, 7, 4)

            ' Both comparisons are strict, so rows dated exactly on either bound are left out.
            SQL = SQL & " where DATA > '" & S_Inizio & "' and DATA < '" & s_fine & "'"
        End If
        ' Only open entries are wanted when "active" is checked and "closed" is not. The clause
        ' joins with "and" if a date range is present and starts the WHERE otherwise.
        If chkEventiAttivi.Checked = True And chkChiusi.Checked = False Then
            SQL = SQL & If(DataGridInizio <> "", " and", " where") & " VISTOTICK = 'F' "
        End If

        Apollo.ApolloAPI.sx_Query("")
        Dim Retval As Integer = Apollo.ApolloAPI.sx_Query(SQL)
        Records = Apollo.ApolloAPI.sx_QueryRecCount
        If Records > 0 Then

            Dim lista As New List(Of String)
            ' The loop stops at the reported count or at end of file, whichever comes first, and
            ' sx_Skip advances one record each pass.
            For Idx = 1 To Records
                If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit For

                Dim TipoPromemoria, Data, Ora, Tipo, Descrizione As String
                Dim DTipo, Note, RefAnag, ALMeno100 As String

                TipoPromemoria = Apollo.ApolloAPI.sx_GetString("NOTEDEL")
                Data = Apollo.ApolloAPI.sx_GetString("DATA")
                Ora = Apollo.ApolloAPI.sx_GetString("ORA")
                Tipo = Apollo.ApolloAPI.sx_GetString("TIPO")
                Descrizione = Apollo.ApolloAPI.sx_GetString("TITOLO")
                DTipo = Apollo.ApolloAPI.sx_GetString("TIPODES").Trim
                Note = Apollo.ApolloAPI.sx_GetString("NOTE")
                RefAnag = Apollo.ApolloAPI.sx_GetString("COD")
                ALMeno100 = Apollo.ApolloAPI.sx_GetString("ALLARME").Trim

                ' DATA is read as year in characters 1-4, month in 5-6 and day in 7-8. DataApp
                ' turns it into day-month-year for display, and Prom keeps year, month and day as
                ' one string.
                DataApp = Mid(Data, 7, 2) & "-" & Mid(Data, 5, 2) & "-" & Mid(Data, 1, 4)

                Dim Prom As String = String.Concat(Mid(Data, 1, 4), Mid(Data, 5, 2), Mid(Data, 7, 2))

                Dim DTipoProm As String = ""
                ' Any ALLARME value other than "-" marks the row with "DOC." in the last field.
                If ALMeno100 <> "-" Then DTipoProm = "DOC."

                Dim VISTO As String = ""
                If DTipo <> "" Then VISTO = "VISTO"
                ' The weekday is formatted with Italian culture and cut to its first three letters
                ' in upper case.
                Dim DataGrid As String = CDate(DataApp).ToString("ddd", New Globalization.CultureInfo("it-IT")).Substring(0, 3).ToUpper
                Dim s As String
                ' Fields are joined with tab characters and start with an empty field. In this
                ' order, the displayed date sits at position 2 and the ALLARME value at position
                ' 9; the colouring loop below reads those two positions back.
                s = Chr(9) & DataGrid & Chr(9) & DataApp & Chr(9) & Ora & Chr(9) & Descrizione _
                            & Chr(9) & Tipo & Chr(9) & Note & Chr(9) & RefAnag & Chr(9) & VISTO _
                            & Chr(9) & ALMeno100 & Chr(9) & TipoPromemoria & Chr(9) & Prom & Chr(9) & DTipo & Chr(9) & DTipoProm

                lista.Add(s)
                Apollo.ApolloAPI.sx_Skip(1)
            Next

            flexAgenda.AddItems(lista, -1)


            ' Colouring is applied in order, so later rules win. Today's rows are red, later dates
            ' are green, and any row whose position-9 value is "-" ends up grey whatever its date.
            For i As Integer = 0 To flexAgenda.RowCount - 1
                DataApp = flexAgenda.TextMatrix(i, 2)
                Dim DataFix As String = flexAgenda.TextMatrix(i, 9)

                ' The match is an exact text comparison with AppState.CurrentDateTimeText, so it
                ' only hits when both strings use the same format.
                If DataApp = AppState.CurrentDateTimeText Then
                    flexAgenda.CellFore(i, 0, i, flexAgenda.ColumCount - 1) = Color.Red
                End If

                ' DateDiff in days from the current date: 0 for today, which keeps today's red,
                ' and above 0 for future entries.
                Dim y As Long = DateDiff("d", AppState.CurrentDateTimeText, DataApp)
                If y > 0 Then
                    flexAgenda.CellFore(i, 0, i, flexAgenda.ColumCount - 1) = Color.FromArgb(6, 145, 13)
                End If
                If DataFix = "-" Then flexAgenda.CellFore(i, 0, i, flexAgenda.ColumCount - 1) = Color.FromArgb(139, 139, 139)
            Next

        End If
        ' The query is closed on every path that reaches here, whether or not any records were
        ' returned.
        Apollo.ApolloAPI.sx_Close()
        With flexAgenda
            ' Sorting by column 2, the date, descending puts the latest entries first.
            .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Descending, 0)
            .Refresh()
        End With

        cmdAdd_Agenda.Enabled = True
        cmdDelete_Agenda.Enabled = True

        ' This flag is set only when the whole load completes; an exception skips it while the
        ' Finally block still runs.
        _agendaLoaded = True
        Finally
        GB_AGENDA.Visible = True
        _agendaLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header labels and the three check boxes from AppState and LicenseChecks, and shows
    ''' the licence holder or the trial banner.
    ''' </summary>
    Private Sub LoadHeaderInfo()
        lblAzienda.Text = AppState.PaddedSpacer
        lblAnno.Text = "Anno " & AppState.ArchiveKey
        lblPeriodo.Text = AppHelpers.BuildDateFromInput(AppState.CurrencyCode) _
                    & " " & AppHelpers.BuildDateFromInput(AppState.CurrencySymbol)
        lblAnnoArchivi.Text = AppState.ArchiveKey
        lblAzienda.Text = AppState.PaddedSpacer

        ' Any failure while loading settings or decrypting the licence holder is swallowed, so the
        ' holder label keeps its previous visibility and the rest of the header still loads.
        Try
            Dim app As New AppSettings
            app.Load()

            Dim TitolareLicenza_ As String = AppHelpers.DecryptText(app.GetProperty(SX.CL_LICENCE))

            If TitolareLicenza_.Trim <> "" Then
                lblTitolareLicenza.Visible = True
                lblTitolareLicenza.Text = "TITOLARE LICENZA: " & TitolareLicenza_
                lblTitolareLicenza.ForeColor = Color.Maroon
                lblTitolareLicenza.Font = New Font("Times New Roman", 10, FontStyle.Bold)
            End If

        Catch ex As Exception

        End Try

        lblVersioneDBF.Text = "Versione Database: " & LicenseChecks.LastNotice.Trim
        lblLicenzaSoftware.Text = "Licenza Software: " & LicenseChecks.DetailText & " - " & LicenseChecks.AppName & " - " & QuickMastro.GlobalInstance.EXEDate

        ' When these two values match, the demo banner is shown with the day count from
        ' ActivationCode. The holder label is hidden here, after the Try block may have shown it.
        If LicenseChecks.ActivationUrl = LicenseChecks.CustomerName Then
            lblTRIAL.Text = "ATTENZIONE SI STA USANDO IL SOFTWARE FUNZIONANTE IN MODALITA' DEMO PER " & LicenseChecks.ActivationCode & " GIORNI"
            lblTRIAL.Visible = True

            lblTitolareLicenza.Visible = False
        End If

        ' The dashes are removed and the result is written back to shared state, so later readers
        ' see the trimmed, dash-free value.
        AppState.ANNO_PassaggioContabilita = AppState.ANNO_PassaggioContabilita.Trim.Replace("-", "")

        lblPeriodoAttivo.Text = ResourceStrings.LookupValue04 & AppHelpers.BuildDateFromInput("Numero = " & 1) _
                    & " " & AppHelpers.BuildDateFromInput(AppState.ANNO_PassaggioContabilita)

        ' chkSolare is unchecked only for the exact value "APPLICAZIONE"; any other value,
        ' including empty, checks it.
        If AppState.UnitOfMeasure = "APPLICAZIONE" Then chkSolare.Checked = False Else chkSolare.Checked = True

        ' Both boxes are checked only on the exact text "SI"; anything else, including "si" or an
        ' empty string, unchecks them.
        If AppState.DefaultDateText = "SI" Then chkApertura.Checked = True Else chkApertura.Checked = False
        If AppState.DefaultTimeText = "SI" Then chkChiusura.Checked = True Else chkChiusura.Checked = False
    End Sub

End Class
End Namespace
