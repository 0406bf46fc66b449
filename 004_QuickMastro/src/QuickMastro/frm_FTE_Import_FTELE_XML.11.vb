' Runs the row-detail, options and account-lookup actions of a list form. Clicking a grid row
' reads hidden cells (an invoice index into listaFATTURE, a body index and a file path), opens a
' purchase or sales detail dialog modally, then refreshes that row with AggRigaX. The two buttons
' save and reload default accounts, or open a VAT-rate dialog and then reload the codes.
' LookupTagValue routes a mode code, seeks a record by table index plus padded tax code, and
' returns one field from it.
Imports App.VatDetails
Imports ModeRouting

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbNumReg As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' Reload after saving so the form shows what was stored before the confirmation message
    ''' appears.
    ''' </summary>
    Private Sub OnSetupAccountsClicked(sender As Object, e As EventArgs) Handles btnSavePredefinitiFA.Click

        RegistraContiPredefinitiFA()

        LoadContiPredefinitiFA()


        MsgBox(msg0176, MsgBoxStyle.Information, SessionState.AppState.MessageBoxTitle)


    End Sub

    ''' <summary>
    ''' Column 0 never opens a detail. In purchase mode the SkipColumnIndex column is also ignored.
    ''' Only columns below DetailColumnLimit open the dialog.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGWLista.CellClick
        If e.ColumnIndex > 0 Then ' no disegno colonna
            If pubIsAcquisti Then
                If e.ColumnIndex = SkipColumnIndex Then
                    Exit Sub
                End If
            End If

            If e.ColumnIndex < DetailColumnLimit Then
                OpenDetailForRow(e.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mode flags pick the dialog. Purchases open frm_FTE_DettaglioFA, corrispettivi and online
    ''' documents do nothing, and all other cases open frm_FTE_DettaglioFV. Hidden cells are read at
    ''' BaseColumn+1 (invoice index), +2 (body index) and +16 (file path).
    ''' </summary>
    Private Sub OpenDetailForRow(vRow As Integer)

        If pubIsAcquisti Then
            ' Val yields 0 for empty or non-numeric text, so such a row resolves to the first
            ' element of listaFATTURE.
            Dim vIdxFT As Integer = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1)) 'l'indice nel vettore
            Dim aFT As clsFTE_XML = listaFATTURE(vIdxFT)
            If aFT.IsFatturaOrdinaria Then
                Dim TipoAcquistoRiga As Integer = 0

                'ENTRA in resoconto x step, articolando l'acquisto
                Dim fDDT As New frm_FTE_DettaglioFA
                fDDT.pubiIdxBody = Val(DGWLista.TextMatrix(vRow, BaseColumn + 2)) 'l'indice nel vettore aBODY di dettaglio 
                ' The combo index is zero-based and the register number is one-based. With nothing
                ' selected, -1 becomes 0.
                fDDT.pubiRegNum = cmbNumReg.SelectedIndex + 1

                fDDT.pubFullFileXMLURL = DGWLista.TextMatrix(vRow, BaseColumn + 16).Trim
                fDDT.pubCallerForm = Me
                fDDT.pubColAggLeft = BaseColumn
                fDDT.pubiIdxFT = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1))
                ' pubRowGrigliaCaller is assigned only after LoadData, so LoadData runs without
                ' the caller row set.
                fDDT.LoadData()


                fDDT.pubRowGrigliaCaller = vRow

                fDDT.ShowDialog(Me)
                fDDT.Dispose()

                ' The dialog can change the data, so the caller row is redrawn once it closes.
                AggRigaX(vRow)

            Else
                ' Non-ordinary purchase invoices open the same dialog with the same inputs; only
                ' the assignment order differs.
                Dim fDDT As New frm_FTE_DettaglioFA
                fDDT.pubiRegNum = cmbNumReg.SelectedIndex + 1

                fDDT.pubFullFileXMLURL = DGWLista.TextMatrix(vRow, BaseColumn + 16).Trim
                fDDT.pubCallerForm = Me
                fDDT.pubColAggLeft = BaseColumn
                fDDT.pubiIdxFT = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1))
                fDDT.pubiIdxBody = Val(DGWLista.TextMatrix(vRow, BaseColumn + 2)) 'l'indice nel vettore aBODY di dettaglio 
                fDDT.LoadData()
                fDDT.pubRowGrigliaCaller = vRow

                fDDT.ShowDialog(Me)
                fDDT.Dispose()


                AggRigaX(vRow)
            End If

        ElseIf pubIsCorrispettivi Or pubIsDocCommOnline Then
            'non faccio nulla
        Else
            Dim vIdxFT As Integer = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1)) 'l'indice nel vettore
            Dim aFT As clsFTE_XML = listaFATTURE(vIdxFT)
            If aFT.IsFatturaOrdinaria Then

                'gestione singola riga, dal resoconto X step
                Dim fOSM As New frm_FTE_DettaglioFV
                fOSM.pubiRegNum = cmbNumReg.SelectedIndex + 1

                fOSM.pubFullFileXMLURL = DGWLista.TextMatrix(vRow, BaseColumn + 16).Trim
                fOSM.pubCallerForm = Me
                fOSM.pubColAggLeft = BaseColumn
                fOSM.pubiIdxFT = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1))
                fOSM.pubiIdxBody = Val(DGWLista.TextMatrix(vRow, BaseColumn + 2)) 'l'indice nel vettore aBODY di dettaglio 
                fOSM.LoadData(False)
                fOSM.pubRowGrigliaCaller = vRow

                fOSM.ShowDialog(Me)
                fOSM.Dispose()


                AggRigaX(vRow)
            Else
                'gestisco l'uscita senza DEFINIZIONE

                'gestione singola riga, dal resoconto X step
                Dim fOSM As New frm_FTE_DettaglioFV
                fOSM.pubiRegNum = cmbNumReg.SelectedIndex + 1

                fOSM.pubFullFileXMLURL = DGWLista.TextMatrix(vRow, BaseColumn + 16).Trim
                fOSM.pubCallerForm = Me
                ' Unlike the other branches, pubColAggLeft is not set here.
                fOSM.pubiIdxFT = Val(DGWLista.TextMatrix(vRow, BaseColumn + 1))
                fOSM.pubiIdxBody = Val(DGWLista.TextMatrix(vRow, BaseColumn + 2)) 'l'indice nel vettore aBODY di dettaglio 
                fOSM.LoadData(False)
                fOSM.pubRowGrigliaCaller = vRow


                fOSM.ShowDialog(Me)
                fOSM.Dispose()


                AggRigaX(vRow)
            End If
        End If
    End Sub

    Private Sub OnOpenOptionsClicked(sender As Object, e As EventArgs) Handles btnAliqIVA.Click
        OpenImportOptions()
    End Sub

    ''' <summary>
    ''' The dialog is preselected on the "corrispettivi" code. Once the modal dialog returns,
    ''' LoadIvaCodes reloads the codes so edits take effect.
    ''' </summary>
    Private Sub OpenImportOptions()
        Dim f As New VatRateForm
        f.Hide()
        f.IsClosing = False
        f.SelectedCode = "corrispettivi"
        f.PopulateForm()
        f.ShowDialog(Me)

        LoadIvaCodes()

    End Sub


    ''' <summary>
    ''' Returns "" if the mode code is not routed, if no record matches, or if the legal-nature
    ''' prefix differs. Otherwise it returns the stored customer field.
    ''' </summary>
    Private Function LookupTagValue(ByVal vIdxTBL As String, ByVal vCodice As String, ByVal vCodFisc As String, ByVal vAltroCodice As String) As String
        Dim vRitorno As String = ""

        Dim vCodiceTRIM As String = Trim(vCodice)
        Dim vRetIdxTBL As Integer = 0
        ModeRouter.ParseModeCode(vCodiceTRIM, vRetIdxTBL)
        Dim vIdx_3 As Integer = 0

        ' The Integer is used as a Boolean, so any nonzero table index counts as found.
        If vRetIdxTBL Then
            ModeRouter.ApplyMode(vRetIdxTBL, vIdx_3, "")
        Else

            MsgBox(msgLeggereDalCliente & vCodice, MsgBoxStyle.Critical, SessionState.AppState.MessageBoxTitle)
            Return vRitorno   'se non trovo la tabella -> esco
        End If


        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(clsPDC.orderByPDC))

        ' The key is vIdxTBL followed by the trimmed tax code, padded or cut to exactly 20
        ' characters; "AB" becomes "AB" plus 18 spaces.
        If Apollo.ApolloAPI.sx_Seek(vIdxTBL & Mid(Trim(vCodFisc) & Space(20), 1, 20)) Then

            vRitorno = Apollo.ApolloAPI.sx_GetString(clsPDC.colnum_PDC_MastroClienti)

            Dim partitaIVA_DB As String = Apollo.ApolloAPI.sx_GetString(clsPDC.colnum_PDC_PartitaIVA).Trim
            Dim NaturaGiuridica_DB As String = Apollo.ApolloAPI.sx_GetString(GESTIONALE.PDC.colnum_PDC_NaturaGiuridica).Trim
            ' Only the first two characters are compared, ignoring case. For example, "srl" and
            ' "SRL S.p" match, while an empty vAltroCodice matches only an empty stored value.
            If Mid(vAltroCodice.ToUpper, 1, 2) <> Mid(NaturaGiuridica_DB.ToUpper, 1, 2) Then vRitorno = ""

        End If
        ' Runs whether or not the seek succeeded. The early return above happens before any
        ' select, so there is nothing to close there.
        Apollo.ApolloAPI.sx_Close()

        Return vRitorno


    End Function
End Class
End Namespace
