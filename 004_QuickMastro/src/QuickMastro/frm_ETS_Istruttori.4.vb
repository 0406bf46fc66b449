' Handles the instructor form's event panel. Clicking the delete or edit column of the events grid
' asks for confirmation, then either deletes the event or loads it into the editing controls, and
' afterwards rebuilds the grid. Loading opens a table, seeks the event code, copies stored fields
' into text boxes, date pickers and checkboxes, and closes the table on both outcomes. Other
' handlers print the list grid, keep the end time after the start time, and hide the form on
' double-click or Escape.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Istruttori
    Inherits System.Windows.Forms.Form

    Public WithEvents gridLista As UC_FLEXGRID.UC_DataGridView


#Region "EVENTI"

    ''' <summary>
    ''' Column 1 of the clicked row holds the event code and column 2 the text shown in the prompt.
    ''' After a delete, the grid is always reset, but it is refilled only for an existing record
    ''' with a non-empty pubCodAna.
    ''' </summary>
    Private Sub GridEventi_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = DeleteColumnIndex Then
            If MsgBox("Eliminare l'evento selezionato ?" & vbCrLf & gridEventi.TextMatrix(e.RowIndex, 2), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Dim cod_Ana As String = gridEventi.TextMatrix(e.RowIndex, 1).Trim
                rll_ETS_CancellaEvento(cod_Ana)
                InitializeEventGrid()
                If pubIsNewRecord = False AndAlso pubCodAna <> "" Then
                    LoadEventGrid()
                End If
            End If
        End If
        ' Unlike the delete path, this reloads the grid after loading the event, whatever the
        ' value of pubIsNewRecord.
        If e.ColumnIndex = EditColumnIndex Then
            If MsgBox("Modificare l'evento selezionato ?" & vbCrLf & gridEventi.TextMatrix(e.RowIndex, 2), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Dim cod_Ana As String = gridEventi.TextMatrix(e.RowIndex, 1).Trim
                InitializeEventGrid()
                OpenEvento_forModify(cod_Ana)
                LoadEventGrid()
            End If
        End If
    End Sub

    Private Sub OpenEvento_forModify(ByVal cod_eve As String)
        GB_Eventi.Text = "Modifica Evento (F9 per salvare)"

        ' If the table cannot be opened, nothing happens and no message appears. A non-zero
        ' sx_Seek result means the code was found, and _currentEventCode records which event the
        ' editors now hold.
        If Data.BatchRunner.OpenQuaternaryTablePathTable("", True) Then
            If cod_eve <> "" AndAlso sx_Seek(cod_eve) <> 0 Then
                _currentEventCode = cod_eve
                txtTitolo_Evento.Text = sx_GetString(Resources2.StringTable.GetString2(256444)).TrimEnd()
                txtDesk_Evento.Text = sx_GetString(Resources2.StringTable.GetString2(31282)).TrimEnd()
                Dim pDataIni As String = sx_GetString(Resources2.StringTable.GetString2(322452))
                Dim pDataFin As String = sx_GetString(Resources2.StringTable.GetString2(322466))
                Dim pOraIni As String = sx_GetString(Resources2.StringTable.GetString2(806562))
                Dim pOraFin As String = sx_GetString(Resources2.StringTable.GetString2(806578))
                Dim pSpecialDates As String = sx_GetString(Resources2.StringTable.GetString2(806594))
                Dim pDayList As String = sx_GetString(Resources2.StringTable.GetString2(98964))
                cmbEventColor.SelectedIndex = CInt(Val(sx_GetString(Resources2.StringTable.GetString2(256428))))

                ' Stored dates are read by fixed position: day from characters 0–1, month from 3–4
                ' and year from 6–9. Times give the hour from 0–1 and the minute from 3–4, so
                ' "09:30" yields 9 and 30.
                Dim d1 As Integer = CInt(Val(pDataIni.Substring(6, 4)))
                Dim m1 As Integer = CInt(Val(pDataIni.Substring(3, 2)))
                Dim g1 As Integer = CInt(Val(pDataIni.Substring(0, 2)))
                Dim d3 As Integer = CInt(Val(pDataFin.Substring(6, 4)))
                Dim m3 As Integer = CInt(Val(pDataFin.Substring(3, 2)))
                Dim g3 As Integer = CInt(Val(pDataFin.Substring(0, 2)))
                Dim d4 As Integer = CInt(Val(pOraIni.Substring(0, 2)))
                Dim m4 As Integer = CInt(Val(pOraIni.Substring(3, 2)))
                Dim d5 As Integer = CInt(Val(pOraFin.Substring(0, 2)))
                Dim m5 As Integer = CInt(Val(pOraFin.Substring(3, 2)))

                DTP_EventoData_INI.Value = New DateTime(d1, m1, g1)
                DTP_EventoData_END.Value = New DateTime(d3, m3, g3)

                ' Both time pickers take the start date as their date part, so only their hour and
                ' minute carry the stored values.
                DTP_EventoOra_INI.Value = New DateTime(d1, m1, g1, d4, m4, 0)
                DTP_EventoOra_END.Value = New DateTime(d1, m1, g1, d5, m5, 0)

                ' Every checkbox is cleared first, so flags left from a previously loaded event
                ' cannot remain set.
                chkEscludiFeste.Checked = False
                If pSpecialDates = "1" Then
                    chkEscludiFeste.Checked = True
                End If
                chkLunedi.Checked = False
                chkMartedi.Checked = False
                chkMercoledi.Checked = False
                chkGiovedi.Checked = False
                chkVenerdi.Checked = False
                chkSabato.Checked = False
                chkDomenica.Checked = False
                chkEventoSettimanale.Checked = True
                ' pDayList is read as seven flags from Monday to Sunday, where a "1" checks that
                ' day. Mid returns an empty string past the end, so a shorter list leaves the
                ' later days unchecked.
                If Mid(pDayList, 1, 1) = "1" Then chkLunedi.Checked = True
                If Mid(pDayList, 2, 1) = "1" Then chkMartedi.Checked = True
                If Mid(pDayList, 3, 1) = "1" Then chkMercoledi.Checked = True
                If Mid(pDayList, 4, 1) = "1" Then chkGiovedi.Checked = True
                If Mid(pDayList, 5, 1) = "1" Then chkVenerdi.Checked = True
                If Mid(pDayList, 6, 1) = "1" Then chkSabato.Checked = True
                If Mid(pDayList, 7, 1) = "1" Then chkDomenica.Checked = True

                sx_Close()
            Else
                sx_Close()
                MsgBox("Evento non trovato con codice: " & cod_eve, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If
        End If
    End Sub

    Private Sub GridLista_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Printing stops silently unless the licence check allows this field.
        If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(802590), False) Then Exit Sub
        Dim P_PRINT As New ClassPrintGriglia(gridLista, False, Nothing, 0, "")
        P_PRINT.prvDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
        P_PRINT.prvDataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(64, 64, 64)
        ' The printout omits HiddenColumnIndex, uses the form caption as its middle header and
        ' puts the current date in the footer.
        P_PRINT.prvDataGridView1.ColHidden(HiddenColumnIndex) = True
        P_PRINT.pubHeaderLeft = ""
        P_PRINT.pubHeaderMiddle = Me.Text.Trim
        P_PRINT.pubHeaderMiddle_Align = StringAlignment.Near
        P_PRINT.pubFooterLeft = SessionState.AppState.PaddedSpacer
        P_PRINT.pubFooterMiddle = Now.ToShortDateString()
        P_PRINT.Print(True)
    End Sub

    Private Sub DTP_EventoOra_INI_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both times are placed on the same fixed date so that only the time of day is compared.
        ' For example, a start of 10:00 and an end of 09:30 moves the end to 11:00.
        Dim oraIni As New DateTime(2000, 1, 1, DTP_EventoOra_INI.Value.Hour, DTP_EventoOra_INI.Value.Minute, 0)
        Dim oraFin As New DateTime(2000, 1, 1, DTP_EventoOra_END.Value.Hour, DTP_EventoOra_END.Value.Minute, 0)
        If oraFin <= oraIni Then
            DTP_EventoOra_END.Value = DTP_EventoOra_INI.Value.AddHours(1)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The form is hidden rather than closed, so the instance and its field values remain.
    ''' </summary>
    Private Sub Form_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Visible = False
    End Sub

    Private Sub Form_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape, which hides the form the same way a double-click does.
        If AscW(e.KeyChar) = 27 Then
            Me.Visible = False
        End If
    End Sub

End Class
End Namespace
