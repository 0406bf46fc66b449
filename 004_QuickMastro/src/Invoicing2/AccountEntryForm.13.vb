' Handles the recipients grid, the stable-organisation and fiscal-representative fields, and VIES
' prefill for an account entry form. ValidateRecipients checks flexDestinatari before
' SaveRecipients writes it, one record per named row, to the table opened through BatchRunner.
' SaveRecipientRecord writes the stable-organisation and fiscal-representative text boxes into one
' record keyed by the account code. Both save routines use the Apollo table cursor that
' BatchRunner leaves open, so each must run its own open call before any seek or replace.
' LoadSubjectData fills the header fields from either _selectedReference or _currentOptions.
Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

#Region "NORMALE"

    'FUNCTION PER CONTROLLO TABELLA DESTINATARI
    Private Function ValidateRecipients() As Boolean
        ' The result starts as True, so a grid that passes both checks returns True by falling off
        ' the end; every failure shows a message and returns False at once.
        ValidateRecipients = True

        Dim MainString9 As String, OldMainString9 As String, newrow As Integer, rng3 As Integer, Blnvuoto1 As Boolean

        'CONTROLLA RIGHE VUOTE
        With flexDestinatari
            ' Column 1 holds the recipient name. A row with no name must be blank in every other
            ' column, and a row with a name must have column 2 filled.
            For rng3 = 0 To .RowCount - 1
                If Trim(.TextMatrix(rng3, 1)) = "" Then
                    Blnvuoto1 = False
                    ' newrow is reused here as a column index, scanning columns 1 to Cols - 1 for
                    ' any text.
                    For newrow = 1 To .Cols - 1
                        If Trim(.TextMatrix(rng3, newrow)) <> "" Then
                            Blnvuoto1 = True
                            Exit For
                        End If
                    Next

                    If Blnvuoto1 = True Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(652462), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        Return False
                    End If
                Else
                    ' The row index is appended through Str, which puts a leading space before a
                    ' non-negative number, so row 3 is shown as " 3".
                    If Trim(.TextMatrix(rng3, 2)) = "" Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(652576) & Str(rng3), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) : Return False
                End If
            Next rng3
        End With

        'CONTROLLO CHE NON NE SIANO DOPPI
        With flexDestinatari
            ' The names are compared pairwise after trimming and upper-casing, and blank names are
            ' skipped. Rows " rossi" and "Rossi" both become "ROSSI", so the first pair found
            ' stops validation and shows that upper-cased name.
            For newrow = 0 To .RowCount - 1
                MainString9 = UCase(Trim(.TextMatrix(newrow, 1)))

                For rng3 = 0 To .RowCount - 1
                    If newrow <> rng3 And MainString9 <> "" Then
                        OldMainString9 = UCase(Trim(.TextMatrix(rng3, 1)))
                        If MainString9 = OldMainString9 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(652690) + MainString9, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                            Return False
                        End If
                    End If
                Next rng3
            Next newrow
        End With

    End Function
    'FUNZIONE PER INSERIMENTO DESTINATARI
    Private Function SaveRecipients(ByVal acod As String) As Boolean
        ' The batch call opens the recipients table and leaves it as the current Apollo table.
        ' Every sx_ call below acts on that cursor until sx_Close.
        Global.Data.BatchRunner.RunOrderedItemBatch(Resources2.StringTable.GetString2(70), True)
        Dim Azien, Destin, COD_FISCC, indirizzo, Numerocivico, cap, comune, cpr0 As String, newrow As Integer
        ' In this branch the records stored under acod are deleted and then packed, so the rows
        ' appended below replace them.
        If IsNewEntry = True Then
            If Apollo.ApolloAPI.sx_Seek(acod) Then
                ' The loop deletes while the trimmed code still equals acod and exits on the first
                ' other code, so it relies on matching records following one another from the seek
                ' position.
                Do Until Apollo.ApolloAPI.sx_Eof
                    Azien = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93328)).Trim()
                    If acod = Azien Then
                        Apollo.ApolloAPI.sx_Delete()
                    Else
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                Apollo.ApolloAPI.sx_Pack()
            End If
        End If

        With flexDestinatari
            ' Each row with a non-blank name becomes one new record: the account code plus grid
            ' columns 1 to 7. Rows without a name are skipped; ValidateRecipients has already
            ' rejected unnamed rows that hold other data.
            For newrow = 0 To .RowCount - 1
                Destin = Trim(.TextMatrix(newrow, 1))
                COD_FISCC = Trim(.TextMatrix(newrow, 2))
                indirizzo = Trim(.TextMatrix(newrow, 3))
                Numerocivico = Trim(.TextMatrix(newrow, 4))
                cap = Trim(.TextMatrix(newrow, 5))
                comune = Trim(.TextMatrix(newrow, 6))
                cpr0 = Trim(.TextMatrix(newrow, 7))
                If Destin <> "" Then
                    Apollo.ApolloAPI.sx_AppendBlank()
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(acod))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(96712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Destin))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(COD_FISCC))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(indirizzo))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94042), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Numerocivico))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94084), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cap))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(comune))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cpr0))
                End If
            Next
        End With
        ' The appended records are committed before the table is closed.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()
    End Function
    Private Sub OnStabOrgCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkStabOrg.CheckStateChanged
        ' Only the Checked state shows the frame, so Indeterminate hides it just as Unchecked
        ' does.
        If chkStabOrg.CheckState = CheckState.Checked Then FrameStabOrg.Visible = True Else FrameStabOrg.Visible = False
    End Sub
    Private Sub OnRappFiscCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRappFisc.CheckStateChanged
        If chkRappFisc.CheckState = CheckState.Checked Then FrameRappFiscale.Visible = True Else FrameRappFiscale.Visible = False
    End Sub
    ''' <summary>
    ''' The checkboxes decide what is stored. An unchecked section has its text boxes emptied first,
    ''' so the saved record holds blanks for it. Indeterminate leaves the text as it is.
    ''' </summary>
    Private Sub SaveRecipientRecord(ByVal acod As String)
        If chkRappFisc.CheckState = CheckState.Unchecked Then
            txtRappFisc_IdPaese.Text = ""
            txtRappFisc_IdCodice.Text = ""
            txtRappFisc_Denom.Text = ""
            txtRappFisc_Nome.Text = ""
            txtRappFisc_Cognome.Text = ""
        End If
        If chkStabOrg.CheckState = CheckState.Unchecked Then
            txtStabOrgIndirizzo.Text = ""
            txtStabOrgNumCiv.Text = ""
            txtStabOrgCAP.Text = ""
            txtStabOrgComune.Text = ""
            txtStabOrgProv.Text = ""
            txtStabOrgNaz.Text = ""
        End If

        Global.Data.BatchRunner.OpenStatusLockFileTable(Resources2.StringTable.GetString2(70), True)
        ' If a record for acod exists, it is overwritten in place. Otherwise a blank record is
        ' appended, and the replaces below fill it, code field included.
        If Apollo.ApolloAPI.sx_Seek(acod) = False Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(acod))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgIndirizzo.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395336), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgNumCiv.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgCAP.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395374), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgComune.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395396), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgProv.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395414), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtStabOrgNaz.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395434), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappFisc_IdPaese.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395452), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappFisc_IdCodice.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappFisc_Denom.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395496), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappFisc_Nome.Text))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(395514), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappFisc_Cognome.Text))
        Apollo.ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' The fields can be filled only for the two subject types checked here; any other type shows a
    ''' message and leaves the form unchanged.
    ''' </summary>
    Private Sub LoadSubjectData(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCompilaVIES.Click
        If SubjectType <> Resources2.StringTable.GetString2(58) And SubjectType <> Resources2.StringTable.GetString2(330) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(652870), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            ' Non-resident subjects are filled from _selectedReference, with values trimmed and
            ' the country, company name and province upper-cased. Other subjects are filled from
            ' _currentOptions.
            If _isNonResident = True Then
                txtSTATO.Text = _selectedReference.SubjectInfo.RegisteredAddress.CountryName.Trim.ToUpper
                txtPIVA.Text = _selectedReference.SubjectInfo.PIVA.Trim
                cmbFTECodDestinatario.Text = _selectedReference.RecipientChannel.RecipientCode.Trim
                txtEMAILPEC.Text = _selectedReference.RecipientChannel.CertifiedEmailAddress.Trim
                txtDescriConto.Text = _selectedReference.SubjectInfo.CompanyName.Trim.ToUpper
                txtRagione.Text = _selectedReference.SubjectInfo.CompanyName.Trim.ToUpper
                txtIndirizzo.Text = _selectedReference.SubjectInfo.RegisteredAddress.StreetAddress.Trim
                txtNumCivico.Text = _selectedReference.SubjectInfo.RegisteredAddress.CivicNumber.Trim
                txtProv.Text = _selectedReference.SubjectInfo.RegisteredAddress.Province.Trim.ToUpper
                txtCap.Text = _selectedReference.SubjectInfo.RegisteredAddress.Cap.Trim
                txtCitta.Text = _selectedReference.SubjectInfo.RegisteredAddress.Municipality
                ' If the company name contains any of the six marker strings, cmbTipoSoggetto is
                ' moved to index 2; otherwise its selection is left unchanged. The first test runs
                ' on txtRagione, which was upper-cased above.
                If txtRagione.Text.Contains(Resources2.StringTable.GetString2(155290)) = True Or
                   txtRagione.Text.ToUpper.Contains(Resources2.StringTable.GetString2(652960)) = True Or
                   txtRagione.Text.ToUpper.Contains(Resources2.StringTable.GetString2(352206)) = True Or
                   txtRagione.Text.ToUpper.Contains(Resources2.StringTable.GetString2(652972)) = True Or
                   txtRagione.Text.ToUpper.Contains(Resources2.StringTable.GetString2(155338)) = True Or
                   txtRagione.Text.ToUpper.Contains(Resources2.StringTable.GetString2(155352)) = True Then
                    cmbTipoSoggetto.SelectedIndex = 2
                End If
            Else
                Dim rgsn1 As String

                rgsn1 = _currentOptions.CompanyName
                txtDescriConto.Text = _currentOptions.CompanyName
                txtPIVA.Text = _currentOptions.Email
                txtSTATO.Text = _currentOptions.Status
                txtIndirizzo.Text = _currentOptions.Address
                txtNumCivico.Text = _currentOptions.StreetNumber
                txtProv.Text = _currentOptions.Phone
                txtCitta.Text = _currentOptions.PostalCode
                txtCap.Text = _currentOptions.Province
                ' The same six markers are tested on the upper-cased company name from
                ' _currentOptions, with the same effect on cmbTipoSoggetto.
                If rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(155290)) = True Or
                   rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(652960)) = True Or
                   rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(352206)) = True Or
                   rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(652972)) = True Or
                   rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(155338)) = True Or
                  rgsn1.ToUpper.Contains(Resources2.StringTable.GetString2(155352)) = True Then
                    cmbTipoSoggetto.SelectedIndex = 2
                End If
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
