' Handles two user actions on the invoice entry form. The first lets the user pick a purchase or
' sales VAT code through a lookup form: it passes the current code in through shared session state
' and reads the chosen code and description back the same way. The second turns a click on a
' status bar label into a method call on a late-bound object created by name.
Namespace InvoiceEntry7

Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tipo selects which pair of code and description boxes is read and written; a value matching
    ''' neither leaves Codice empty and updates no box.
    ''' </summary>
    Private Sub EditVatCodes(ByVal Tipo As String)
        Dim Codice As String

        Codice = ""

        If Tipo = Resources2.StringTable.GetString2(16796) Then
            Codice = Trim(txtCodIVAACQ.Text)
        End If

        If Tipo = Resources2.StringTable.GetString2(16802) Then
            Codice = Trim(txtCodIVAVEN.Text)
        End If

        ' The code is normalised by replacing one substring before it becomes the lookup's
        ' starting value.
        Codice = Replace(Codice, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

        Dim LinkGrid As New AccountLookup.AccountLookupForm()

        With LinkGrid
            .ClearFilters()
            SessionState.AppState.PurchaseVatKey = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.SalesVatKey = Resources2.StringTable.GetString2(16802)
            .ActionCode = ""
            SessionState.AppState.FilterLocked = False
            SessionState.AppState.CurrentCode = Codice
            ' The description is seeded with a marker value so the later comparison can tell
            ' whether LookupItemCode already replaced it.
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            ._allowEdit = False
            ._showColumn3 = False
            ._showColumn9 = False
            ._showColumn11 = False

            ' The dialog opens only when the lookup returns an empty item code and the shared
            ' description still holds the seeded marker.
            If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If

            .Close()
            .Dispose()

            ' The boxes take whatever CurrentCode and CurrentDescription hold afterwards, even
            ' when no dialog was shown.
            If Tipo = Resources2.StringTable.GetString2(16796) Then
                txtCodIVAACQ.Text = SessionState.AppState.CurrentCode
                txtDeskIVAACQ.Text = SessionState.AppState.CurrentDescription
            End If

            If Tipo = Resources2.StringTable.GetString2(16802) Then
                txtCodIVAVEN.Text = SessionState.AppState.CurrentCode
                txtDeskIVAVEN.Text = SessionState.AppState.CurrentDescription
            End If

        End With
    End Sub

    Private Sub OnStatusLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim Etichetta As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        Dim Tasto As Object
        Dim Shell As Object = CreateObject(Resources2.StringTable.GetString2(87654), "")

        ' Padding with three spaces keeps Mid from running short on short labels; for example, "
        ' ab" becomes "AB".
        Tasto = UCase(Mid(Etichetta.Text.Trim() & Space(3), 1, 3)).Trim()

        If Tasto = Resources2.StringTable.GetString2(87684) Then
            CallByName(Shell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))
        End If

        ' The first character must match a fixed value and the next two must read as a positive
        ' number; the trimmed key is then placed between two fixed strings in the call.
        If Mid(CStr(Tasto), 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(CStr(Tasto), 2, 2)) > 0 Then
            CallByName(Shell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(CStr(Tasto)) & Resources2.StringTable.GetString2(87734))
        End If
    End Sub
End Class

End Namespace
