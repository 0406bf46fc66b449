' Builds a pick list of customer rows for the user to mark, and reports whether the user
' confirmed. FilterCode must be set before LoadGrid is called, because LoadGrid uses it for the
' query key, for the year headers and for each FillGridMatches call. LoadGrid scans the query
' results in SecondFolderPathArea and keeps only the codes that are also found in
' FifthFolderPathArea. It then calls AddCustomerRow for each code that FillGridMatches reports
' with a positive count. Column 0 holds the "x"/"o" marks, which the range and deselect buttons
' rewrite, and it is the only column the user can edit; OK and Exit hide the form so the caller
' can still read Confirmed.
Imports UC_FLEXGRID

Namespace WorkerSelection
Partial Friend Class WorkerSelectionForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used three ways in LoadGrid: inside the query key, passed as tipoFA to FillGridMatches, and
    ''' read as a year, so "2023" gives headers for 2023 and 2024.
    ''' </summary>
    Public FilterCode As String
    ''' <summary>
    ''' Set True only by OK; it is False after construction and after Exit.
    ''' </summary>
    Public Confirmed As Boolean
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The form grows only when the screen is larger than its designed size plus the margin.
        ' For example, a 1920-wide screen and a 1200-wide form give 1920 > 1400, so the width
        ' becomes 1720; a smaller screen keeps the designed size.
        If SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width > Width + 200 Then Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 200
        If SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height > Height + 150 Then Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 150

        Confirmed = False

    End Sub

    Public Sub LoadGrid()
        With flexAnagrafica
            .RowCount = 0
            ' Columns run from 0 to 18: column 0 is the Boolean mark, column 1 the right-aligned
            ' number that cmdApplica compares, and column 2 is hidden.
            .Cols = 19
            .FixedRows = 1
            .FixedCols = 0
            Dim s As Integer
            ' Headers 3 to 12 are blanked first; 11 and 12 are never given text afterwards.
            For s = 3 To 12
                .HeaderTextValue(s, "")
            Next
            Dim i As Integer
            Dim annoCorrente As String
            Dim annoCorrentez, annoSuccessivoz As String

            .HeaderTextValue(0, "")
            .HeaderTextValue(2, "")
            .HeaderTextValue(3, "Nom. Primario")
            .HeaderTextValue(4, "Nom. Secondario")
            .HeaderTextValue(5, "Intestazione")
            .HeaderTextValue(6, "ID")
            .HeaderTextValue(7, "Indirizzo")
            .HeaderTextValue(8, "Localita")
            .HeaderTextValue(9, "Prov")
            .HeaderTextValue(10, "Ultimi 15 mesi")
            .HeaderTextValue(11, "")
            .HeaderTextValue(12, "")
            annoCorrentez = "Fatturato"
            ' Val of a non-numeric FilterCode is 0, which yields "0000" and "0001" in the headers.
            annoCorrente = Val(FilterCode).ToString("0000")
            annoSuccessivoz = (Val(FilterCode) + 1).ToString("0000")
            .HeaderTextValue(13, annoCorrentez & "-" & annoCorrente & " Periodo")
            .HeaderTextValue(14, annoCorrentez & "-" & annoCorrente & " Periodo ")
            .HeaderTextValue(15, annoCorrentez & "-" & annoCorrente & " Periodo ")
            .HeaderTextValue(16, annoCorrentez & "-" & annoSuccessivoz & " Periodo")
            .HeaderTextValue(17, annoCorrentez & "-" & annoSuccessivoz & " Periodo ")
            .HeaderTextValue(18, annoCorrentez & "-" & annoSuccessivoz & " Periodo ")


            ' Order matters because later assignments win: every column first gets width 100,
            ' columns 6 to 9 get 650, and the explicit widths below override both. Columns 6 to 9
            ' therefore end at 60, 90, 120 and 40, while 13 and 16 stay at 100.
            For i = 0 To .Cols - 1
                .ColWidth(i) = 100
                .ColAlignment(i) = DataGridViewContentAlignment.MiddleLeft
            Next
            For i = 6 To 9
                .ColWidth(i) = 650
                .ColAlignment(i) = DataGridViewContentAlignment.MiddleLeft
            Next

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColDataType(0) = GetType(System.Boolean)
            .ColHidden(2) = True
            .ColWidth(0) = 60
            .ColWidth(1) = 60
            .ColWidth(3) = 170
            .ColWidth(4) = 280
            .ColWidth(5) = 190
            .ColWidth(6) = 60
            .ColWidth(7) = 90
            .ColWidth(8) = 120
            .ColWidth(9) = 40

            .ColWidth(14) = 80
            .ColWidth(15) = 80
            .ColWidth(17) = 80
            .ColWidth(18) = 80
        End With

        Dim a As Integer
        Dim b As Integer
        ' The collected codes are stored from index 1 up to the counter a, and slot 0 is left
        ' unused. More than 20000 kept codes would run past the array bound.
        Dim arraycodice(20000) As String
        Dim c As Integer
        Dim codAgente As String
        Dim numrow As Integer
        Dim seekstr As String
        Dim ok As Boolean
        For c = 1 To UBound(arraycodice)
            arraycodice(c) = ""
        Next
        a = 0
        Data.BatchRunner.OpenSecondFolderPathTable("", True)
        Data.BatchRunner.OpenFifthFolderPathTable("", True)

        ''''''''''''Leggo tutti gli agenti''''''''''''
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CODICE"))

        ' The key has the form "AGEC" + FilterCode + "#"; the count returned by sx_Query starts
        ' numrow.
        seekstr = "AGEC" & FilterCode & "#"

        numrow = Apollo.ApolloAPI.sx_Query(seekstr)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
        Apollo.ApolloAPI.sx_GoTop()
        ' The cursor is reselected at the top of every pass because the seek below switches the
        ' current area to FifthFolderPathArea. Without this, Eof and Skip would act on the wrong area.
        While True
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
            If Apollo.ApolloAPI.sx_Eof() Then Exit While
            ' Each code is read from stgr.gruppo and trimmed before it is used as the seek key in
            ' the other area.
            codAgente = Apollo.ApolloAPI.sx_GetString("stgr.gruppo").Trim
            ''''''''''''Leggo tutti i clienti di quell'agente
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
            ' An agent is kept only if its code is found in the FifthFolderPathArea area.
            If Apollo.ApolloAPI.sx_Seek(codAgente) Then
                a = a + 1
                arraycodice(a) = codAgente
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        ' All areas are closed here because AddCustomerRow opens its own tables for each row.
        Apollo.ApolloAPI.sx_CloseAll()

        ok = False
        If a > 0 Then
            Dim ind As Short
            Dim ind1 As Integer
            ind = 0
            ind1 = 0
            ' ind counts the codes tried since the last added row and resets to 0 when a row is
            ' added. ind1 numbers the added rows 1, 2, 3 in order and becomes the row number in
            ' AddCustomerRow.
            For b = 1 To a
                ind = ind + 1
                Dim codcli As String
                Dim tipoFA As String
                Dim sag As Integer
                codcli = arraycodice(b)

                tipoFA = FilterCode

                ' FillGridMatches works on gridLavAutonomi, not on flexAnagrafica; its return
                ' value decides whether this code gets a row.
                sag = CertificationGrids.GridReportHelpers.FillGridMatches(gridLavAutonomi, tipoFA, codcli, ind)
                If sag > 0 Then numrow = numrow + sag

                ' A row is added only when sag is positive, so -5, 0 and other negative results
                ' all skip the code.
                If sag <> -5 Then
                    If sag > 0 Then
                        ind1 = ind1 + 1
                        AddCustomerRow(codcli, ind1)
                        ind = 0
                        ok = True
                    End If
                End If
            Next
        End If
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ''' <summary>
    ''' Looks the code up among customer records (anfa fields) and then looks up its agent (stgr
    ''' fields). It joins the values into one caret-separated string and appends it to
    ''' flexAnagrafica.
    ''' </summary>
    Private Sub AddCustomerRow(codclifo As String, nrigo As Short)
        Dim CodClienteWork As String
        Dim codcliagente, codiceCliente As String
        Dim incasso As String
        Dim canvas8, intest8, indirizzo, cap, localita, provincia, tipobanca As String
        Dim agentec2, DescagenteC As String
        Dim sconto1, sconto2, sconto3, sconto4 As String
        Dim tagrafico, tdeposito, sigla, sigla2, Codart, praele, denisti, codisti, valoreg As String
        Dim flag As String

        ' Padding to exactly 30 characters matches the fixed-width key; for example, "AB12"
        ' becomes "AB12" followed by 26 spaces.
        CodClienteWork = Mid(codclifo & Space(30), 1, 30)

        ''''''''''''''''''''''''''''''''''''''''
        ''Dati Anagrafici
        ''''''''''''''''''''''''''''''''''''''''
        '''''''''''''Dati Clienti''''''''''''''''''
        Data.BatchRunner.OpenSecondFolderPathTable("", True)
        ' If the seek fails, the anfa values stay Nothing and show as empty text in the row.
        ' agentec2 then compares equal to "", so the first agent seek is skipped.
        If Apollo.ApolloAPI.sx_Seek(Mid(codclifo & Space(30), 1, 30)) Then
            intest8 = Apollo.ApolloAPI.sx_GetString("anfa.intestazione")
            indirizzo = Apollo.ApolloAPI.sx_GetString("anfa.indirizzo")
            localita = Apollo.ApolloAPI.sx_GetString("anfa.localita")
            provincia = Apollo.ApolloAPI.sx_GetString("anfa.p_vincia")
            cap = Apollo.ApolloAPI.sx_GetString("anfa.cap")
            tipobanca = UCase(Apollo.ApolloAPI.sx_GetString("anfa.tipobanca"))
            agentec2 = UCase(Apollo.ApolloAPI.sx_GetString("anfa.agente"))
            DescagenteC = agentec2
            canvas8 = UCase(Apollo.ApolloAPI.sx_GetString("anfa.canvas8"))
            sconto1 = Apollo.ApolloAPI.sx_GetString("anfa.sconto1")
            sconto2 = Apollo.ApolloAPI.sx_GetString("anfa.sconto2")
            praele = UCase(Apollo.ApolloAPI.sx_GetString("anfa.codpart"))
            sconto3 = UCase(Apollo.ApolloAPI.sx_GetString("anfa.codce"))
            sconto4 = UCase(Apollo.ApolloAPI.sx_GetString("anfa.ccee"))
            sigla = Trim(Apollo.ApolloAPI.sx_GetString("anfa.zona"))

            tagrafico = UCase(Apollo.ApolloAPI.sx_GetString("anfa.codce"))
            tdeposito = UCase(Apollo.ApolloAPI.sx_GetString("anfa.ccee"))
            sigla2 = Trim(Apollo.ApolloAPI.sx_GetString("anfa.zona"))

            codcliagente = Apollo.ApolloAPI.sx_GetString("anfa.codice").Trim
            codiceCliente = Apollo.ApolloAPI.sx_GetString("anfa.codice").Trim


            ' The row shows "incasso" only when sconto2 is non-empty.
            If sconto2 = "" Then
                incasso = ""
            Else
                incasso = "incasso"
            End If

        End If
        Apollo.ApolloAPI.sx_Close()
        'ANALISI DATA VARIABILI
        ''''''''''''''''''''''''''''''''''''''''
        ''Dati di Saldo
        ''''''''''''''''''''''''''''''''''''''''
        Dim model As String
        Dim IND As String
        Dim tipoAgente As String
        Dim ha As Boolean
        Dim esiste As Boolean
        Data.BatchRunner.RunOrderedPageBatch("", True)
        ha = False
        ' The first lookup uses the CODICE tag with the agent padded to 21 characters, so "R01"
        ' seeks "AGEC" + "R01" + 18 spaces. If that misses, or the agent is empty, the second
        ' lookup retries on CODICEAGE with 45-character padding.
        If agentec2 <> "" Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CODICE"))
            ha = Apollo.ApolloAPI.sx_Seek("AGEC" & Mid(agentec2 & Space(21), 1, 21))
        End If
        If ha = False Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CODICEAGE"))
            ha = Apollo.ApolloAPI.sx_Seek("AGEC" & Mid(agentec2 & Space(45), 1, 45))
        End If
        If ha Then
            ' On a match, canvas8 and praele are replaced by the agent record's values.
            canvas8 = Apollo.ApolloAPI.sx_GetString("stgr.doc3").Trim
            praele = Apollo.ApolloAPI.sx_GetString("stgr.gruppo")
            tipoAgente = Apollo.ApolloAPI.sx_GetString("stgr.email").Trim
            ' The heading is split only for a trimmed 16-character agent code whose type is AP or
            ' CP, or whose code IsFormattedCode rejects.
            If Len(Trim(agentec2)) = 16 Then

                esiste = False
                If Trim(agentec2) <> "" And Not AmountTools.AppHelpers.IsFormattedCode(Trim(agentec2)) Then
                    esiste = True
                End If

                If tipoAgente = "AP" Or tipoAgente = "CP" Or esiste = True Then
                    model = Trim(intest8)
                    ' IND is not assigned earlier in this method, so Trim gives "" and this branch
                    ' runs whenever it is reached.
                    If Trim(IND) = "" Then
                        codclifo = ""
                        Dim pos As Integer
                        Dim dl As Integer = 3
                        Codart = model
                        ' The heading is split at " - " or, failing that, at "-". For "ROSSI -
                        ' MARIO", pos is 6 and dl is 3, so Codart is "ROSSI - " and codclifo is
                        ' "MARIO"; the replacement below then turns Codart into "ROSSI-". For
                        ' "AB-CD" the result is "AB-" and "CD".
                        pos = InStr(1, model, " - ", CompareMethod.Binary)
                        If pos = 0 Then
                            pos = InStr(1, model, "-", CompareMethod.Binary)
                            dl = 1
                        End If
                        If pos > 0 Then
                            Codart = Mid(model, 1, pos + dl - 1)
                            codclifo = Mid(model, pos + dl)
                        End If

                        pos = InStr(1, Codart, " - ", CompareMethod.Binary)
                        If pos > 0 Then Codart = Mid(Codart, 1, pos - 1) & "-" & Mid(Codart, pos + 3)

                        intest8 = Trim(Codart)
                        IND = Trim(codclifo)
                    End If
                End If

            End If
        End If
        Apollo.ApolloAPI.sx_Close()
        '''''''''Scrivo Griglia
        flag = "o"
        Dim nir As String
        ' The fields are joined with ^ in column order. Str puts a leading space before a positive
        ' number, so row 3 starts "+ 3^"; Val in cmdApplica ignores that space.
        nir = "+" & Str(nrigo) & "^" & CodClienteWork & "^"
        ' valoreg, codisti and denisti are never assigned here, so their fields are empty.
        nir = nir & Trim(DescagenteC) & "^" & intest8 & "^" & IND & "^" & incasso & "^" & sconto1 & "^" & canvas8 & "^" & praele & "^" & valoreg & "^" & codisti & "^" & denisti & "^" & sconto3 & "^" & sconto4 & "^" & sigla & "^" & tagrafico & "^" & tdeposito & "^" & sigla2

        flexAnagrafica.AddItem(nir)
    End Sub

    Private Sub chkDeselectAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDeselectAll.CheckStateChanged
        ' Checking the box clears every mark and then unchecks the box, so it acts as a one-shot
        ' button. Unchecking raises this event again, but the Checked test stops it from looping.
        If chkDeselectAll.CheckState = System.Windows.Forms.CheckState.Checked Then
            Dim i As Object
            For i = 0 To flexAnagrafica.RowCount - 1
                flexAnagrafica.TextMatrix(i, 0) = "o"
            Next
            chkDeselectAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    Private Sub cmdApplica_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
        Dim i As Object
        Dim val1 As Object
        ' Rows whose column-1 value lies between txtStart and txtEnd, inclusive, get "x" and all
        ' other rows get "o". With start 3 and end 5, rows 3 to 5 are marked; a blank box reads as
        ' 0.
        For i = 0 To flexAnagrafica.RowCount - 1
            val1 = Val(flexAnagrafica.TextMatrix(i, 1))
            If val1 >= Val(txtStart.Text) And val1 <= Val(txtEnd.Text) Then
                flexAnagrafica.TextMatrix(i, 0) = "x"
            Else
                flexAnagrafica.TextMatrix(i, 0) = "o"
            End If

        Next
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Confirmed = False
        ' Hiding rather than closing keeps the form alive, so Confirmed can still be read.
        Me.Hide()
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Confirmed = True
        ' Hidden rather than closed, so the caller sees Confirmed = True.
        Me.Hide()
    End Sub

    Private Sub flexAnagrafica_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexAnagrafica.CellBeginEdit
        ' Editing is cancelled in every column except the mark column.
        If eventArgs.ColumnIndex <> 0 Then
            eventArgs.Cancel = True
        End If
    End Sub
End Class
End Namespace
