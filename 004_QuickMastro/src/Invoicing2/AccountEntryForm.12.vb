' Copies the stored data of an existing account, whose code is typed in txtCodRicopiare, into the
' controls of AccountEntryForm, and blanks marked rows in the flexDestinatari grid.
' CopyFromAccount reads from two tables in turn through the ApolloAPI sx_ calls. A first table
' gives the description and rate fields. Only when the record's Mastfornitori value matches one of
' two resource strings does a second table supply the address, contact, payment and bank fields.
' Each table is opened, searched with sx_Seek, read and closed before the next is opened, and the
' first table is reopened at the end to look up descriptions for the two linked account codes.
' Along the way the method sets the form-level members AgentCode, AttachmentPath, AttachmentPath2
' and AttachmentErased.
Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits Form

    ''' <summary>
    ''' Fills the form from the account code in txtCodRicopiare. When either seek misses, it shows a
    ''' message ending with the code and returns, leaving any controls already filled from the first
    ''' table as they are.
    ''' </summary>
    Private Sub CopyFromAccount()
        ' Agent and attachment state is reset first, so a copy that returns early or never reads
        ' the second table keeps no values from an earlier copy.
        AgentCode = ""
        AttachmentPath = ""
        AttachmentErased = False

        Dim bb, Cani, codconto, backstr, Mastfornitori, codsds, valore As String
        Dim tipoSoggetto, ritenuta As String

        ' The trimmed code is only the search key for the first table. After a hit it is replaced
        ' by the code as stored in the record, and that stored form becomes the key for the second
        ' table.
        codconto = Trim(txtCodRicopiare.Text)
        backstr = codconto

        ' The sx_ calls name no table, so every seek and read that follows works on the table this
        ' call opens, until sx_Close. The same open, seek, read and close order is repeated for
        ' each table below.
        Call Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' sx_Seek returning 0 is treated as no match. A non-zero result leaves the found record
        ' current so its fields can be read.
        If Apollo.ApolloAPI.sx_Seek(codconto) = 0 Then
            Apollo.ApolloAPI.sx_Close()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(652390) & codconto, vbExclamation, Resources2.StringTable.GetString2(1720))
            Return
        End If
        codconto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))
        txtDescriConto.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)))
        Mastfornitori = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
        ' Rates are rounded to two decimals and then formatted with two places. For example, a
        ' stored 21.456 shows as 21.46, and 4 shows with two zero decimals.
        txtAliqAmm.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127594)), 2), 2)
        txtAliqInd.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(267316)), 2), 2)
        txtCodFondo.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948))
        codsds = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131136))
        bb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148))
        txtAliqIndetraibile.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132046)), 2), 2)
        txtCodSDS.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132070))
        Cani = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(386382)).Trim
        ' Closed before the second table is opened, so the later reads cannot land on this one.
        Apollo.ApolloAPI.sx_Close()


        ' Only accounts whose Mastfornitori value equals one of these two resource strings get a
        ' second-table read. For any other value the description box is unlocked instead, and
        ' everything down to the LookupArticle call is skipped.
        If Mastfornitori = Resources2.StringTable.GetString2(58) Or Mastfornitori = Resources2.StringTable.GetString2(330) Then
            Call Data.BatchRunner.RunOrderedPageBatch("", True)
            ' A miss here returns after the first table has already filled the description and
            ' rate boxes, and before the agent checkbox is set.
            If Apollo.ApolloAPI.sx_Seek(codconto) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(207642) & codconto, vbExclamation, Resources2.StringTable.GetString2(1720))
                Return
            Else
                txtPIVA.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)))
                txtIndirizzo.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608)))
                txtNumCivico.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)))
                txtCitta.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624)))
                txtProv.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)))
                txtCap.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)))


                tipoSoggetto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94174))
                txtCodFiscale.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)))

                ritenuta = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
                txtContoAbbi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
                txtCodArtiPred.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93992)))
                txtSTATO.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582)).Trim

                txtProvNascita.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(299542)).Trim

                Dim MyData As String
                MyData = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94010))
                ' The agent code is the seven characters starting at position 31 of this field,
                ' trimmed. If the field is shorter than 31 characters, Mid gives an empty string
                ' and AgentCode stays empty, which leaves chkAgente enabled below.
                AgentCode = Trim(Mid(MyData, 31, 7))

                txtNatoA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132088))
                txtNatoIl.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132102))
                txtEMAILPEC.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132338)).Trim
                txtEmail.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132118)).Trim
                txtFax.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132132))
                txtTelefono.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132142))
                txtCellulare.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132162))
                txtRagioneExtra.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132184)))
                txtAnnotazioni.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138)))
                txtCodIVAPredf.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94280)))
                txtCodCatastale.Text = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(299586)))

                AttachmentPath = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93970)))

                valore = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425522))
                If valore = Resources2.StringTable.GetString2(106) Then
                    CheckAnagraficaComune.CheckState = CheckState.Checked
                Else
                    CheckAnagraficaComune.CheckState = CheckState.Unchecked
                End If

                Dim appo As String
                appo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(386616)).Trim

                ' Index 0 is the fallback kept when no item matches. Setting it needs the combo to
                ' hold at least one item.
                cmbBlackList.SelectedIndex = 0
                Dim bbb As Integer = 0

                ' A blank stored value is replaced by a default resource string before matching,
                ' so a blank record still selects the item carrying that default when one exists.
                If appo = "" Then appo = Resources2.StringTable.GetString2(36966)
                Dim vvv As String
                Do While bbb < cmbBlackList.Items.Count
                    ' Characters 3 to 5 of each item's text are compared with the stored value,
                    ' and the first match is selected. For example, an item with "ABC" at
                    ' positions 3 to 5 matches a stored "ABC".
                    vvv = Mid(cmbBlackList.Items(bbb).ToString, 3, 3)
                    If vvv = appo Then
                        cmbBlackList.SelectedIndex = bbb
                        Exit Do
                    End If
                    bbb = bbb + 1
                Loop

                Dim idpec As Integer = Apollo.ApolloAPI.sx_RecNo
                ' Apart from the resource-string case, numeric text picks the item one below its
                ' value, so "3" selects index 2. The value must not exceed the item count, since
                ' the combo rejects an index past its last item.
                If tipoSoggetto = Resources2.StringTable.GetString2(330) Then
                    cmbTipoSoggetto.SelectedIndex = 0
                Else
                    If Val(tipoSoggetto) > 0 Then
                        cmbTipoSoggetto.SelectedIndex = CInt(Val(tipoSoggetto) - 1)
                    Else
                        ' Val gives 0 for text that does not start with a positive number, and
                        ' then index 1 is chosen. The exception is when AppState.CacheMinutes is
                        ' 7, in which case index 0 is used.
                        cmbTipoSoggetto.SelectedIndex = 1
                        If SessionState.AppState.CacheMinutes = 7 Then cmbTipoSoggetto.SelectedIndex = 0
                    End If

                End If

                If ritenuta = Resources2.StringTable.GetString2(106) Then
                    chkRitenuta.Checked = True
                Else
                    chkRitenuta.Checked = False
                End If

                ' The name box takes the description read from the first table, not a field of the
                ' second.
                txtRagione.Text = txtDescriConto.Text

                ' The choice between this block and the next is made by the form's SubjectType,
                ' not by the Mastfornitori value just read. Both blocks read the same record
                ' fields, but into different sets of controls.
                If SubjectType = Resources2.StringTable.GetString2(58) Then
                    txtRifAmministraz.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94250)).Trim
                    cmbFTECodDestinatario.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94270)).Trim

                    txtAliqRata1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132194))
                    txtAliqRata2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132216))
                    txtAliqRata3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132238))
                    txtAliqRata4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132260))


                    cmbScadenze1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132282))
                    cmbScadenze2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132296))
                    cmbScadenze3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132310))
                    cmbScadenze4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132324))

                    cmbListino.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31530)).Trim

                    ' The price-list checkbox follows whether any price-list text was copied:
                    ' blank text unchecks it.
                    If cmbListino.Text = "" Then
                        chkListino.Checked = False
                    Else
                        chkListino.Checked = True
                    End If

                    cmbVettore.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85936)).Trim
                    cmbPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94300)).Trim
                    txtDestinatario1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
                    txtDestinatario2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91198)).Trim
                    txtDestiIndi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94042)).Trim
                    txtDestiCitta.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
                    txtDestiProv.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94108)).Trim
                    txtDestiCap.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94064)).Trim

                    ' Only the IBAN field goes through DecodeField before display. The other bank
                    ' fields are shown as stored.
                    txtIBAN.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)))
                    txtEBAN.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588))
                    txtIntestaCC.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94190)).Trim
                    AccountNumberBox.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94212)).Trim
                    txtCIN.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85458))
                    txtABI.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270))
                    txtCAB.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280))

                End If

                If SubjectType = Resources2.StringTable.GetString2(330) Then
                    txtIBANForni.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)))
                    txtEBANForni.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588))

                    txtCoAbbiMain.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
                    txtAliqRataForni1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132194))
                    txtAliqRataForni2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132216))
                    txtAliqRataForni3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132238))
                    txtAliqRataForni4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132260))

                    cmbScadForni1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132282))
                    cmbScadForni2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132296))
                    cmbScadForni3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132310))
                    cmbScadForni4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132324))


                    txtRiferimento1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
                    txtRiferimento2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91198)).Trim

                    txtForniIntesta.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94190)).Trim
                    txtForniCC.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94212)).Trim
                    txtForniCIN.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85458))
                    txtForniABI.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270))
                    txtForniCAB.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280))

                End If

                ' The second table is closed before the first is reopened for the description
                ' lookups below.
                Apollo.ApolloAPI.sx_Close()

                ' The show and erase buttons for the attachment appear only when the copied
                ' AttachmentPath is not blank.
                AttachmentPath2 = ""
                If Trim(AttachmentPath) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If

                ' Both description boxes are cleared first, so a blank code, or a code with no
                ' match, ends with an empty description.
                txtDeskAbbiMain.Text = ""
                txtDescriAbbi.Text = ""
                Call Data.BatchRunner.OpenReportTertiaryTable("", True)
                If Trim(txtContoAbbi.Text) <> "" Then
                    If Apollo.ApolloAPI.sx_Seek(txtContoAbbi.Text) <> 0 Then
                        txtDescriAbbi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                    End If
                End If
                ' txtCoAbbiMain is filled only in the SubjectType block above. For other subject
                ' types, this lookup uses whatever text the box already held.
                If Trim(txtCoAbbiMain.Text) <> "" Then
                    If Apollo.ApolloAPI.sx_Seek(txtCoAbbiMain.Text) <> 0 Then
                        txtDeskAbbiMain.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                    End If
                End If

                Apollo.ApolloAPI.sx_Close()


                Call LookupArticle(False)

            End If


        Else
            ' For accounts without a second-table read, the description becomes editable. The
            ' Focus call after this block then moves focus on to txtRagione.
            txtDescriConto.ReadOnly = False
            txtDescriConto.TabStop = True
            txtDescriConto.Focus()
        End If

        txtRagione.Focus()

        ' The checkbox state is converted from a resource string to a Short, and the box is
        ' enabled. A non-empty agent code from the second-table record then overrides this with
        ' another state and disables the box, so it cannot be changed.
        chkAgente.CheckState = CShort(Resources2.StringTable.GetString2(1580))
        chkAgente.Enabled = True

        If AgentCode <> "" Then
            chkAgente.CheckState = CShort(Resources2.StringTable.GetString2(16796))
            chkAgente.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Blanks, rather than removes, each row of flexDestinatari whose first column holds the marker
    ''' resource string, so the row count stays the same.
    ''' </summary>
    Private Sub ClearRecipientRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteRowDesti.Click
        Dim j As Integer, i As Integer

        With flexDestinatari
            For i = 0 To .RowCount - 1
                ' Column 0 is trimmed before the comparison, so marker text with padding still
                ' matches.
                If .TextMatrix(i, 0).Trim = Resources2.StringTable.GetString2(8578) Then
                    ' Columns 1 to Cols - 1 get the fill string first. Column 0 is then
                    ' overwritten with its own resource string, replacing the marker.
                    For j = 1 To .Cols - 1
                        .TextMatrix(i, j) = Resources2.StringTable.GetString2(480)
                    Next
                    .TextMatrix(i, 0) = Resources2.StringTable.GetString2(1580)
                End If
            Next
        End With

        ' The confirmation is shown after the scan whether or not any row was marked.
        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub

End Class
End Namespace
