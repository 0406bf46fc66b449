' Loads a signed telematic XML file into the annual grid and manages the form's grids.
' BrowseForXmlFile picks a path, and LoadXmlFile reads its employee records into flexANN, one
' numbered row per record. Column 0 of each grid is the only editable one. SyncCancelAllCheckbox
' keeps chkAnnullaTuttoFile unchecked while any row carries the marker value in that column, and
' OnGenerateFileClick re-checks the same rule before calling CreaFileTelematico. Double-clicks on
' the reject and source grids pass column 1 of the row to ApplyValueIfNotEmpty.
Imports System.Xml
Imports QuickMastro
Imports Resources2
Imports Activation

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Private Function NormalizeText(ByVal a As String, Optional ByVal c As Short = -1) As String
        'FUNZIONE x fare il "CLEAN" della stringa input a e fare un TRIM della stringa stessa
        'c=numero che individua la lunghezza in caratteri della stringa di ritorno
        'DETTAGLIO:
        '1) tutte le '|' sono sostituite con un blank
        '2) tutti i numeri sono lasciati uguali

        Dim d As Integer
        Dim b As String

        ' Upper-casing first means only capital letters survive, so the later loops can map whole
        ' character ranges to "-". Example: " a|b? " becomes "A B-".
        b = Trim$(UCase$(a))
        b = Replace(b, "|", " ")
        ' Codes 58-64 are the ASCII characters from ":" to "@".
        For d = 58 To 64
            b = Replace(b, Chr(d), "-")
        Next d

        ' Codes 91-96 are "[", "\", "]", "^", "_" and the backtick.
        For d = 91 To 96
            b = Replace(b, Chr(d), "-")
        Next d

        ' Codes 123-255 are mapped through the current code page. The Italian accented vowels are
        ' kept, in both cases.
        For d = 123 To 255
            If Chr(d) <> "à" And Chr(d) <> "è" And Chr(d) <> "ù" And Chr(d) <> "ì" And Chr(d) <> "ò" And Chr(d) <> "À" And Chr(d) <> "È" And Chr(d) <> "Ù" And Chr(d) <> "Ì" And Chr(d) <> "Ò" Then b = Replace(b, Chr(d), "-")
        Next d

        ' The default of -1, and 0, skip the length limit. Example with c = 3 and "AB": "AB"
        ' padded to "AB   ", cut to "AB ", trimmed to "AB". The result can therefore be shorter
        ' than c but never longer.
        If c > 0 Then
            b = Mid$(b & Space(c), 1, c)
            b = Trim(b)
        End If
        NormalizeText = b

    End Function

    Private Function BrowseForXmlFile() As String
        'FUNZIONE x prendere il NOME del file .XML selezionato
        On Error GoTo L0
        Dim a As String

        ' Returns an empty string on cancel, or when the chosen path does not exist on disk.
        BrowseForXmlFile = ""
        a = ""

        Dim dlgopen As New OpenFileDialog

        With dlgopen
            .DefaultExt = "xml"
            .Title = "Selezionare il file XML da caricare"
            .Filter = "File XML|*.xml"
            If .ShowDialog <> DialogResult.OK Then Exit Function

            If System.IO.File.Exists(.FileName) Then
                a = .FileName
            End If
        End With

        BrowseForXmlFile = a
        Exit Function

L0:
        ' Error number 2 returns the empty result without a message. Any other error is shown and
        ' returns whatever path was captured before it.
        If Err.Number = 2 Then
            Exit Function
        End If
        MsgBoxOverrides.MsgBox("Errore: " & Err.Description, MsgBoxStyle.Exclamation, "Quick Mastro")
        BrowseForXmlFile = a

    End Function


    Public Function LoadXmlFile(ByVal p_FIL As String) As Boolean
        'FUNZIONE PER LEGGERE IL FILE XML RELATIVO ALLE COMUNICAZIONI ANNUALI O VARIAZIONI E RIEMPIRE IL FLEX
        Dim XMLDoc As New XmlDocument
        ' No error handler is active yet, so a load or parse failure is raised to the caller.
        XMLDoc.Load(p_FIL)

        Dim XMLNodes As XmlNodeList
        Dim XMLNode As XmlNode
        Dim XMLNodeP As XmlNode
        Dim XMLNodeF As XmlNode
        Dim XMLNodeE As XmlNode

        Dim v_NUM As Short

        Dim v_IDF As String
        Dim v_COD As String
        Dim v_COF As String
        Dim v_STR As String
        Dim v_TXT As String
        Dim v_CNT As Boolean
        Dim v_DEL As Boolean
        Dim v_RIG As Integer

        flexANN.DefaultCellStyle.Font = New Font("Calibri", 8)
        flexANN.ColumnHeadersHeight = 32
        flexANN.RowTemplate.Height = 28

        With flexANN
            ' Setting RowCount to 1 discards rows from a previous load and keeps only the header
            ' row.
            .RowCount = 1
            .FixedCols = 0
            .FixedRows = 1
            .Cols = 7
            .ColWidth(0) = 35
            .ColWidth(1) = 55
            .ColWidth(2) = 75
            .ColWidth(3) = 85
            .ColWidth(4) = 120
            .ColDataType(0) = GetType(Boolean)
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            ' v_RIG has not been assigned yet, so it is 0 and these captions go into the fixed
            ' header row.
            .TextMatrix(v_RIG, 0) = "Ann."
            .TextMatrix(v_RIG, 1) = "N."
            .TextMatrix(v_RIG, 2) = "C.F./P.IVA"
            .TextMatrix(v_RIG, 3) = "Cognome o Denominazione"
            .TextMatrix(v_RIG, 4) = "Nome"
            .CellFont(0, 0, 0, .Cols - 1, .DefaultCellStyle.Font.Size) = System.Drawing.FontStyle.Bold
            .CellAlign(0, 0, 0, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
        End With
        v_NUM = 0

        v_IDF = ""

        XMLNode = XMLDoc.SelectSingleNode("TelematicoModelloFirmato/ModelloFirmato/Scheda")
        ' A file without this node under Scheda is rejected before any label or row is filled.
        XMLNodeP = XMLNode.SelectSingleNode("ErroreTotaleCalcoloSezione18")
        If XMLNodeP Is Nothing Then
            MsgBoxOverrides.MsgBox("Il file .XML non risulta essere un file utile alle" & vbCr & "comunicazioni annuali oppure variazioni." & vbCr & "Impossibile caricarlo.", MsgBoxStyle.Critical, "Quick Mastro")
            Return False
        End If
        lblCodFiscaleANN.Text = ""

        v_COD = XMLNodeP.InnerText

        XMLNodeP = XMLNode.SelectSingleNode("IdInps")
        If Not XMLNodeP Is Nothing Then
            v_COF = XMLNodeP.InnerText
            lblCodFiscaleANN.Text = "(CF Azienda = " & v_COF
        End If
        XMLNodeP = XMLNode.SelectSingleNode("CodiceCaricaSoggettoComunicazione")
        If Not XMLNodeP Is Nothing Then
            v_STR = XMLNodeP.InnerText
            txtCodCaricaSoggCom.Text = v_STR
            If v_STR <> "" Then txtCodCaricaSoggCom.Text = v_STR
        End If

        ' From here on, runtime errors are skipped statement by statement. For example, a record
        ' lacking C_FiscaleEstero raises on .InnerText, so that cell stays empty and the loop
        ' continues.
        On Error Resume Next
        v_TXT = ""
        v_CNT = False
        v_DEL = False

        XMLNode = XMLDoc.SelectSingleNode("TelematicoModelloFirmato/ModelloFirmato")
        XMLNodeP = XMLNode.SelectSingleNode("Scheda/ScartoEsploso")

        ' ScartoEsploso takes precedence. AnagraficheVarianti is only checked when ScartoEsploso
        ' is absent, so at most one of v_CNT and v_DEL is set.
        If Not XMLNodeP Is Nothing Then
            v_CNT = True
            v_TXT = StringTable.GetString2(396496)
        Else
            XMLNodeP = XMLNode.SelectSingleNode("Scheda/AnagraficheVarianti")
            If Not XMLNodeP Is Nothing Then
                v_DEL = True
                v_TXT = StringTable.GetString2(396540)
            End If
        End If

        lblTipoContenutoXML.Text = v_TXT
        If v_CNT Then XMLNodes = XMLDoc.SelectNodes("TelematicoModelloFirmato/ModelloFirmato/Scheda/ScartoEsploso/AnagraficheScartate")

        If v_DEL Then XMLNodes = XMLDoc.SelectNodes("TelematicoModelloFirmato/ModelloFirmato/Scheda/AnagraficheVarianti")

        'se non si è potuta determinare la posizione dei nodi XML
        If v_CNT = False And v_DEL = False Or XMLNodes Is Nothing Then
            MsgBoxOverrides.MsgBox("Il file .XML non risulta essere un file utile alle" & vbCr & "comunicazioni annuali oppure variazioni." & vbCr & "Impossibile caricarlo.", MsgBoxStyle.Critical, "Quick Mastro")
            Return False
        End If

        For Each XMLNode In XMLNodes
            XMLNodeP = XMLNode.SelectSingleNode("IdInps")
            XMLNodeF = XMLNode.SelectSingleNode("C_Fiscale")
            XMLNodeE = XMLNode.SelectSingleNode("C_FiscaleEstero")

            ' v_NUM is a 1-based sequence number. Str$ puts a leading space before positive
            ' numbers, so 1 is shown as " 1".
            v_NUM = v_NUM + 1
            With flexANN
                ' AddItem appends after the header, so the new row index is RowCount - 1.
                .AddItem("", -1)
                v_RIG = .RowCount - 1
                .TextMatrix(v_RIG, 0) = ""
                .TextMatrix(v_RIG, 1) = Str$(v_NUM)
                .TextMatrix(v_RIG, 2) = Trim$(XMLNodeP.InnerText) 'IdInps
                .TextMatrix(v_RIG, 3) = Trim$(XMLNodeF.InnerText) 'C_Fiscale
                .TextMatrix(v_RIG, 4) = Trim$(XMLNodeE.InnerText) 'C_FiscaleEstero
            End With

        Next

        FrameRiepilogoRicerca.Visible = True
        lblSelezionati.Text = "Dipendenti letti: " & Str$(v_NUM)
        lblNonSelezionati.Text = ""
        lblScartati.Text = v_TXT
        XMLDoc = Nothing

        LoadXmlFile = True
    End Function

    Private Sub OnGenerateFileClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCreaXML_ANN.Click
        Dim v_RIG As Object
        Dim v_TRV As Object

        ' The whole command is gated by this licence check. When it fails, nothing happens and no
        ' message is shown.
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(387446), False) Then
            If Trim(txtIdFile.Text) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(396830), MsgBoxStyle.Critical, "Quick Mastro")
                Exit Sub
            End If
            ' RowCount includes the header row, so at least two rows are needed for one record.
            If flexANN.RowCount - 1 < 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(200902), MsgBoxStyle.Critical, "Quick Mastro")
            Else
                If chkAnnullaTuttoFile.CheckState = CheckState.Checked Then
                    v_TRV = False
                    With flexANN
                        ' The scan starts at row 0, so the header row is compared as well. One
                        ' marked row is enough to refuse generation while "cancel whole file" is
                        ' checked.
                        For v_RIG = 0 To .RowCount - 1
                            If .TextMatrix(v_RIG, 0) = StringTable.GetString2(8578) Then
                                v_TRV = True
                                Exit For
                            End If
                        Next
                    End With
                    If v_TRV Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(396872), MsgBoxStyle.Critical, "Quick Mastro")
                        Exit Sub
                    End If
                End If
                CreaFileTelematico()
            End If
        End If
    End Sub

    Private Sub BlockEditOnDataColumns(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles flexANN.CellBeginEdit
        ' Only column 0 accepts edits. Every other column is read-only data.
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs on every cell value change, and recomputes the checkbox from the whole grid rather than
    ''' from the changed cell.
    ''' </summary>
    Private Sub SyncCancelAllCheckbox(ByVal sender As Object, ByVal e As EventArgs) Handles flexANN.CellValueChanged
        Dim v_RIG As Object
        Dim v_NUM As Short

        With flexANN
            v_NUM = 0
            If Not (.RowCount - 1 < 0) Then
                For v_RIG = 0 To .RowCount - 1
                    ' The first marked row unchecks the box and stops the scan. If no row is
                    ' marked, the box is checked. Example: with three rows and row 2 marked, v_NUM
                    ' becomes 1 and the box ends up unchecked.
                    If .TextMatrix(v_RIG, 0) = StringTable.GetString2(8578) Then
                        v_NUM = v_NUM + 1
                        chkAnnullaTuttoFile.Checked = False
                        Exit For
                    End If
                Next
                If v_NUM = 0 Then chkAnnullaTuttoFile.Checked = True
            End If
        End With
    End Sub

    Private Sub BlockEditOnDetailColumns(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexVariazioni.CellBeginEdit
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub

    Private Sub OnRejectGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexScarti.CellClick
        Dim v_STR As String = FlexScarti.TextMatrix(e.RowIndex, 5)

        ' Only the first three characters of column 5 are compared. A match resets column 0 of the
        ' row to a fixed value and explains why.
        If Mid(v_STR, 1, 3) = StringTable.GetString2(251614) Then
            FlexScarti.TextMatrix(e.RowIndex, 0) = StringTable.GetString2(1580)
            MsgBoxOverrides.MsgBox(StringTable.GetString2(397066), MsgBoxStyle.Critical, "Quick Mastro")
        End If
    End Sub

    Private Sub BlockEditOnRejectColumns(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexScarti.CellBeginEdit
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub

    Private Sub OnRejectGridCellSelected(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexScarti.CellDoubleClick
        Dim v_STR As String
        Dim v_RIG As Integer

        With FlexScarti
            ' A negative RowIndex comes from a header double-click and is ignored.
            If Not (e.RowIndex < 0) Then
                ' Double-clicks on the listed columns, column 0 among them, do nothing. Any other
                ' column uses the trimmed value in column 1 of that row.
                If e.ColumnIndex <> 12 And e.ColumnIndex <> 0 And e.ColumnIndex <> 13 And e.ColumnIndex <> 14 And e.ColumnIndex <> 15 And e.ColumnIndex <> 18 And e.ColumnIndex <> 19 And e.ColumnIndex <> 20 And e.ColumnIndex <> 21 And e.ColumnIndex <> 22 Then
                    v_RIG = e.RowIndex
                    v_STR = Trim(.TextMatrix(v_RIG, 1))
                    ApplyValueIfNotEmpty(v_STR)
                End If
            End If
        End With
    End Sub

    Private Sub OnSourceGridCellSelected(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexSource.CellDoubleClick
        Dim v_COL As Integer = e.ColumnIndex
        Dim v_STR As String
        Dim v_RIG As Integer

        With FlexSource
            If Not (e.RowIndex < 0) Then
                ' This grid excludes columns 11 and 28 in addition to the set excluded on
                ' FlexScarti. Column 1 is used the same way.
                If v_COL <> 11 And v_COL <> 12 And v_COL <> 0 And v_COL <> 13 And v_COL <> 14 And v_COL <> 15 And v_COL <> 18 And v_COL <> 19 And v_COL <> 20 And v_COL <> 21 And v_COL <> 22 And v_COL <> 28 Then
                    v_RIG = e.RowIndex
                    v_STR = Trim(.TextMatrix(v_RIG, 1))
                    ApplyValueIfNotEmpty(v_STR)
                End If
            End If
        End With
    End Sub

    Private Sub BlockEditOnSourceColumns(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexSource.CellBeginEdit
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub

    Private Sub BlockEditOnSummaryColumns(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles Flex_NV_Passive.CellBeginEdit
        ' Same rule as the other grids: only column 0 is editable.
        If e.ColumnIndex > 0 Then e.Cancel = True
    End Sub
End Class
End Namespace
