' Lets the user pick a client for the invoice and fills the form from that client's record.
' SelectClient sets shared AppState fields and runs an account lookup, showing its dialog only
' when needed. It copies the chosen code and description back into the form, then calls
' LoadClientDetails. LoadClientDetails seeks that code, copies the account, tax, address,
' destination and note fields into the controls, and closes the table.
Imports AccountLookup
Imports Data
Imports Resources2
Imports SessionState

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared when the document date box receives focus.
    ''' </summary>
    Dim _skipFlag As Boolean

    Private Sub SelectClient()
        Dim ValStr As String
        Dim CCod_Iva As String
        Dim TElem As String
        Dim StrR As String = ""
        ' Runs only when the form is visible and no selection is already in progress; _isBusy
        ' blocks re-entry until the end of the block.
        If Not _isBusy And Me.Visible Then
            _isBusy = True

            ValStr = txtCliente.Text
            ' Tabs become spaces, so the code passed to the lookup holds no tab characters.
            ValStr = Replace(ValStr, Chr(9), Chr(32))
            Dim NcodAge As New AccountLookupForm
            ' The lookup form works through these shared AppState values, so they must be set
            ' before LookupItemCode runs; all seven filters get the same string-table entry.
            AppState.CurrentCode = ValStr
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.ShowLedgers = False
            AppState.SelectionType = StringTable.GetString2(16802)
            AppState.Filter1 = StringTable.GetString2(408)
            AppState.Filter2 = StringTable.GetString2(408)
            AppState.Filter3 = StringTable.GetString2(408)
            AppState.Filter4 = StringTable.GetString2(408)
            AppState.Filter5 = StringTable.GetString2(408)
            AppState.Filter6 = StringTable.GetString2(408)
            AppState.Filter7 = StringTable.GetString2(408)
            NcodAge.ActionCode = StringTable.GetString2(330)

            ' The dialog opens only when the direct lookup returns an empty string and
            ' CurrentDescription still holds the value set above.
            If NcodAge.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    NcodAge.ShowDialog(Me)
                End If
            End If
            NcodAge.Close()
            NcodAge.Dispose()
            ' The chosen client comes back through AppState, not through the lookup form; only the
            ' first 30 characters of the description are kept, so a 45-character name loses
            ' characters 31 to 45.
            txtCliente.Text = AppState.CurrentCode.Trim
            TElem = Mid(AppState.CurrentDescription, 1, 30)
            CCod_Iva = AppState.CurrentReference
            ValStr = StrR + Space(100)
            StrR = Mid(ValStr, 1, 13) + TElem
            ' This shows the description for now; LoadClientDetails replaces it with the account
            ' code when the record is found, or blanks it when the code is blank.
            mskDeskConto.Text = TElem

            LoadClientDetails()

            _isBusy = False
        End If
    End Sub
    Private Sub LoadClientDetails()
        Dim NaccLtr As Integer
        Dim LanNaz As String
        ' A blank code clears the description and returns before any table call, so neither
        ' sx_Seek nor sx_Close runs on this path.
        If Trim(txtCliente.Text) = "" Then
            mskDeskConto.Text = ""
            Return
        End If
        BatchRunner.RunOrderedPageBatch("", True)

        ' When no record matches, every control keeps its previous value and the table is only
        ' closed.
        If Apollo.ApolloAPI.sx_Seek(txtCliente.Text) Then

            btnModCliente.Visible = True

            Dim data As String
            Dim protocollo As String
            Dim norder As String
            Dim Age As String

            Dim cCli As String = Apollo.ApolloAPI.sx_GetString("DESCRIZIO")
            _pendingRowKey = Apollo.ApolloAPI.sx_GetString("AnagraficaIndirizzoDestinazione0")

            Me.mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString("CodiceConto")
            Me.mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString("CodiceContoAlternativo")
            Me.txtPIVA.Text = Apollo.ApolloAPI.sx_GetString("PartitaIVA").Trim & Apollo.ApolloAPI.sx_GetString("Filler400")
            Me.txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString("CodiceFiscale")
            Dim IndirizAnagr As String = Apollo.ApolloAPI.sx_GetString("IndirizzoAnagrafica")
            Me._txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString("Indirizzo").Trim & vbCrLf & Apollo.ApolloAPI.sx_GetString("Indirizzo1").Trim
            Me._txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString("CAP").Trim
            Me._txtIndirizzo_1.Text = Me._txtIndirizzo_1.Text & vbCrLf & Apollo.ApolloAPI.sx_GetString("Filler000").Trim
            Me._txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString("Citta").Trim
            ' The city is wrapped in parentheses only when it is not blank, so a blank city leaves
            ' the box empty.
            If Trim(Me._txtIndirizzo_2.Text) <> "" Then Me._txtIndirizzo_2.Text = "(" & Apollo.ApolloAPI.sx_GetString("Citta").Trim & ")"
            Me.txtDestina0.Text = Apollo.ApolloAPI.sx_GetString("Titolare0").Trim
            Me.txtDestina1.Text = Apollo.ApolloAPI.sx_GetString("Titolare1").Trim
            Me.txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString("AnagraficaIndirizzoDestinazione0").Trim
            Me.txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString("AnagraficaIndirizzoDestinazione1").Trim
            Me.txtIndirizzoDesti1.Text = Me.txtIndirizzoDesti1.Text & vbCrLf & Apollo.ApolloAPI.sx_GetString("LocalitaDestinazione1").Trim
            Me.txtIndirizzoDesti2.Text = ""
            Age = UCase(Apollo.ApolloAPI.sx_GetString("Agente").Trim)
            If Trim(Me.txtIndirizzoDesti1.Text) <> "" And Age <> "" Then Me.txtIndirizzoDesti1.Text = Me.txtIndirizzoDesti1.Text & " - AG: " & Age & ")"

            ' In _cancelMode, notes the user already typed are kept and record notes only fill
            ' empty boxes; otherwise the record notes always overwrite them.
            If _cancelMode Then
                If txtNOTE1.Text.Trim = "" Then txtNOTE1.Text = Apollo.ApolloAPI.sx_GetString("NOTE5").Trim
                If txtNOTE2.Text.Trim = "" Then txtNOTE2.Text = Apollo.ApolloAPI.sx_GetString("NOTE6").Trim
            Else
                txtNOTE1.Text = Apollo.ApolloAPI.sx_GetString("NOTE5").Trim
                txtNOTE2.Text = Apollo.ApolloAPI.sx_GetString("NOTE6").Trim
            End If
            protocollo = Apollo.ApolloAPI.sx_GetString("ultimonum")
            norder = Apollo.ApolloAPI.sx_GetString("ultimoordine")

            data = Me.txtDataDoc.Text
        End If
        ' Runs whether or not the seek found a record.
        Apollo.ApolloAPI.sx_Close()
    End Sub
    Private Sub ClearSkipFlag(ByVal sender As Object, ByVal e As EventArgs) Handles txtDataDoc.Enter
        If _skipFlag Then _skipFlag = False
    End Sub
End Class
End Namespace
