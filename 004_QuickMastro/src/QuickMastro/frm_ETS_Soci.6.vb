' Event handlers for a member form that save the record, pick a billing party and maintain the
' children and parents grids. Lookups open frm_ETS_LISTA_ANAGRAFICA modally, seed its search
' properties, call SetListaOmonimie before ShowDialog, and read the pubRET_ properties back before
' disposing it. A blank pubRET_CODANA means nothing was chosen. Saving reloads the record with
' ModificaRecord(pubCodSoci) once Registra succeeds.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports UC_FLEXGRID
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Windows.Forms.DataVisualization.Charting
Imports DocumentoCommerciale
Imports CButtonLib
Imports System.Net.Mail
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    Inherits System.Windows.Forms.Form


#Region " Variabili Locali "

    ''' <summary>
    ''' Column of gridFigli whose click removes that row's child link; gridFigli_CellClick compares
    ''' it with e.ColumnIndex.
    ''' </summary>
    Dim pn_indexColDelFiglio As Integer

#End Region

    ''' <summary>
    ''' Saving runs only if the first check does not block it and the field is editable, then
    ''' ValidateForm, then Registra. The editability check exits with no message.
    ''' </summary>
    Private Sub RegistraSocio_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If _accessLevel > SessionState.AppState.SessionTimeoutSeconds And Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(349654) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(801000), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(801192), False) Then Exit Sub
            If ValidateForm() Then
                Dim strErrore As String = Registra()
                ' Registra returns error text, and an empty string means success. Only then is the
                ' record reloaded and PreviousTabName reset.
                If strErrore = "" Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(801214), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    ModificaRecord(pubCodSoci)
                    PreviousTabName = ""
                Else
                    MsgBoxOverrides.MsgBox(strErrore, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The typed text is treated as a registry code when IsCodiceAnagrafica accepts it, and
    ''' otherwise as a surname search. e.Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub txtCodFatturante_Validating(sender As Object, e As CancelEventArgs) Handles txtCodFatturante.Validating
        Dim frm As New frm_ETS_LISTA_ANAGRAFICA
        Dim strIn As String = txtCodFatturante.Text.Trim
        If AmountTools.AppHelpers.IsCodiceAnagrafica(strIn) Then
            'è un codice anagrafico
            frm.pubCodAna = strIn
        Else
            'Si trata di un Cognome , effettuo ricerca.   
            frm.pubCodFiscale = ""
            frm.pubCognome = strIn
            frm.pubNome = ""
        End If
        frm.SetListaOmonimie()
        frm.Text = "Ricerca Anagrafica"
        frm.ShowDialog()

        Dim m_ResCodAna As String = frm.pubRET_CODANA
        ' With no selection both boxes are cleared, so the previously entered billing party is
        ' lost.
        If m_ResCodAna <> "" Then
            txtCodFatturante.Text = m_ResCodAna
            ' The description joins surname, name and fiscal code with the same separator string.
            txtDeskFatturante.Text = frm.pubRET_COGNOME.Trim & Resources2.StringTable.GetString2(480) & frm.pubRET_NOME.Trim & Resources2.StringTable.GetString2(480) & frm.pubRET_CODFISCALE.Trim
        Else
            txtCodFatturante.Text = ""
            txtDeskFatturante.Text = ""
        End If
        ' Disposed only after the result properties have been read.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Only the delete column acts. The column 0 code must be nine characters long and pass
    ''' IsCodiceAnagrafica, otherwise the click does nothing.
    ''' </summary>
    Private Sub gridFigli_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridFigli.CellClick
        If e.ColumnIndex = pn_indexColDelFiglio Then
            Dim strCodAnagraficoFiglio As String = gridFigli.TextMatrix(e.RowIndex, 0).Trim
            If strCodAnagraficoFiglio.Length <> 9 Then Exit Sub
            If Not AmountTools.AppHelpers.IsCodiceAnagrafica(strCodAnagraficoFiglio) Then Exit Sub

            ' The link is removed in the data first, using the code read from the row, and the
            ' grid row is removed afterwards.
            Mod_VARIE_ETS.rll_CancellaAnaFiglio(strCodAnagraficoFiglio, pubCodAna)
            gridFigli.RemoveItem(e.RowIndex)

        End If
    End Sub

    Private Sub gridGenitori_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridGenitori.CellClick


        ' _errorCount is used here as the lookup column index.
        If e.ColumnIndex = _genitoriEditButtonColumnIndex Or e.ColumnIndex = _errorCount Then
            If e.ColumnIndex = _genitoriEditButtonColumnIndex Then
                ' Clears columns 0 through ColumCount-3 and leaves the last two untouched. For
                ' example, with 6 columns, columns 0 to 3 are cleared.
                For I As Integer = 0 To gridGenitori.ColumCount - 3
                    gridGenitori.TextMatrix(e.RowIndex, I) = Resources2.StringTable.GetString2(480)
                Next
            End If

            If e.ColumnIndex = _errorCount Then

                Dim frm As New frm_ETS_LISTA_ANAGRAFICA
                frm.pubCodFiscale = ""
                ' The search uses the form's own surname, not anything from the grid row.
                frm.pubCognome = txtCognome.Text.Trim
                frm.pubNome = ""
                frm.SetListaOmonimie()
                frm.Text = "Ricerca Anagrafica"
                frm.ShowDialog()

                Dim m_ResCodAna As String = frm.pubRET_CODANA
                If m_ResCodAna <> "" Then
                    ' Choosing the member being edited is refused, and the dialog is disposed
                    ' before leaving.
                    If pubCodAna <> "" AndAlso m_ResCodAna.Trim = pubCodAna.Trim Then frm.Dispose() : Exit Sub
                    gridGenitori.TextMatrix(e.RowIndex, 0) = frm.pubRET_CODANA
                    gridGenitori.TextMatrix(e.RowIndex, 1) = frm.pubRET_COGNOME.TrimEnd
                    gridGenitori.TextMatrix(e.RowIndex, 2) = frm.pubRET_NOME.TrimEnd
                    gridGenitori.TextMatrix(e.RowIndex, 3) = frm.pubRET_CODFISCALE.TrimEnd
                End If
                frm.Dispose()
            End If

        End If

    End Sub

End Class
End Namespace
