' A form that copies blocks of table records and keeps a layout setting in step with the chkXLS_FT
' check box. The constructor builds the output folder and the combo item list, and it sets
' _alignment and _backgroundVisible, which the later handlers read. When the check box changes,
' RefreshLayoutState enables or disables the layout controls. SaveLayoutAndNotify then writes the
' choice to a table record, reloads the grid and saves. ExportLayoutRecords reads 200 consecutive
' records into a buffer and writes them back over the block found by an index seek.
Imports Apollo.ApolloAPI
Imports SessionState.AppState
Imports System.IO
Imports ApolloFormatting.ByteConverter
Imports Connections
Imports Data
Imports Resources2

Namespace LayoutEditor
Partial Friend Class DocumentTemplateForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBoxDestra As System.Windows.Forms.GroupBox
    Public WithEvents txtTipoDocPreventivi As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label

    ' DICHIARAZIONE VARIABILI (* = SEMPRE NECESSARIO INIZIALIZZARE)
    Dim Griglia(200, 10) As Object
    '--------------------------------------------------------------
    Public SelectedLayoutIndex As Int16 = 1
    Dim _outputFolder As String = ""
    Dim _autoSave As Boolean = False

    ''' <summary>
    ''' FitToScreen runs after InitializeComponent, so the controls it sizes already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        FitToScreen()

        ' The folder starts from the default suffix. Each matching suffix check below replaces it,
        ' so if both checks match, the later one wins.
        _outputFolder = My.Application.Info.DirectoryPath & StringTable.GetString2(172470)
        If My.Application.Info.DirectoryPath.ToUpper().EndsWith(StringTable.GetString2(172498)) Then _outputFolder = My.Application.Info.DirectoryPath & StringTable.GetString2(172532)
        If My.Application.Info.DirectoryPath.ToUpper().EndsWith(StringTable.GetString2(172570)) Then _outputFolder = My.Application.Info.DirectoryPath & StringTable.GetString2(172580)

        _isInitialized = True
        ' Eleven strings are appended to whatever _comboListItems already holds. Nothing separates
        ' them here beyond their own contents.
        _comboListItems &= StringTable.GetString2(172624)
        _comboListItems &= StringTable.GetString2(172640)
        _comboListItems &= StringTable.GetString2(172686)
        _comboListItems &= StringTable.GetString2(172716)
        _comboListItems &= StringTable.GetString2(172738)
        _comboListItems &= StringTable.GetString2(172756)
        _comboListItems &= StringTable.GetString2(172774)
        _comboListItems &= StringTable.GetString2(172794)
        _comboListItems &= StringTable.GetString2(172814)
        _comboListItems &= StringTable.GetString2(172850)
        _comboListItems &= StringTable.GetString2(172884)
        ' With _alignment at 1, the handlers compute posix as 0, so SaveLayoutAndNotify goes to
        ' record 9.
        _alignment = 1
        ' Leaving this False lets RefreshLayoutState act on check box changes once the form is
        ' visible.
        _backgroundVisible = False

        ' Any leftover file whose name is built from LicenseOwner is deleted at startup.
        Dim tempFile As String = LicenseOwner & StringTable.GetString2(172906)
        If File.Exists(tempFile) Then Kill(tempFile)
    End Sub

    ''' <summary>
    ''' posiz is the source offset: reads use records posiz+1 through posiz+200. pagina picks the
    ''' key prefix for values 0 to 3. For any other value TipoDocLeg stays Nothing, and the seek key
    ''' becomes just the suffix.
    ''' </summary>
    Public Sub ExportLayoutRecords(ByVal posiz As Integer, ByVal pagina As Int16)
        Dim TipoDocLeg As String
        Dim Descriz As String
        Dim Clifo As String
        Dim OggettoPreventivo As String
        Dim Forn1 As String
        Dim Forn2 As String
        Dim Forn3 As String
        Dim Forn4 As String
        Dim Forn5 As String
        Dim Forn6 As String

        Dim riga As Int32
        Dim buf(200, 10) As String

        Select Case pagina
            Case 0
                TipoDocLeg = "XLS"
            Case 1
                TipoDocLeg = StringTable.GetString2(182662)
            Case 2
                TipoDocLeg = StringTable.GetString2(182674)
            Case 3
                TipoDocLeg = StringTable.GetString2(182686)
        End Select
        ' When checked, the check box overrides the prefix. For example, pagina 2 gives
        ' "TESTATADOC3".
        If chkXLS_FT.Checked Then
            TipoDocLeg = "TESTATADOC" & Trim$(pagina + 1)
        End If
        ' The CONTENUTIPREV order is set before the seek, so the key is looked up through that
        ' tag.
        BatchRunner.OpenTables(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea("CONTENUTIPREV"))
        If sx_Seek(TipoDocLeg & StringTable.GetString2(67118)) Then
            ' The target block starts at the found record. With riga one less, riga + posizCorrr
            ' (posizCorrr from 1) lands on it first. If the seek fails, nothing is copied.
            riga = sx_RecNo() - 1
        Else
            sx_CloseAll()
            Exit Sub
        End If
        sx_CloseIndexes()

        For posizCorrr = 1 To 200

            ' Example: with posiz 10, the loop reads records 11 to 210.
            sx_Go(posizCorrr + posiz)

            ' Running out of source records closes every area and stops before any record is
            ' written.
            If sx_Eof() Then
                sx_CloseAll()
                QuickMastro.MsgBoxOverrides.MsgBox("Non previsto. Errore FINE FILE", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            buf(posizCorrr, 0) = sx_GetString("TIPODOCLEG").Trim
            buf(posizCorrr, 1) = sx_GetString("DESCRIZ").Trim
            buf(posizCorrr, 2) = sx_GetString("CLIFO").Trim
            buf(posizCorrr, 3) = sx_GetString("AYT_OGGETTI").Trim
            buf(posizCorrr, 4) = sx_GetString("FORNITORE1").Trim
            buf(posizCorrr, 5) = sx_GetString("FORNITORE2").Trim
            buf(posizCorrr, 6) = sx_GetString("FORNITORE3").Trim
            buf(posizCorrr, 7) = sx_GetString("FORNITORE4").Trim
            buf(posizCorrr, 8) = sx_GetString("FORNITORE5").Trim
            buf(posizCorrr, 9) = sx_GetString("FORNITORE6").Trim
            buf(posizCorrr, 10) = sx_GetString("FIDO").Trim
        Next

        ' All source records are read before any is written, since sx_GetString reads the
        ' current record and the target block may overlap the source block.
        For posizCorrr = 1 To 200
            TipoDocLeg = buf(posizCorrr, 0)
            Descriz = buf(posizCorrr, 1)
            Clifo = buf(posizCorrr, 2)
            OggettoPreventivo = buf(posizCorrr, 3)
            Forn1 = buf(posizCorrr, 4)
            Forn2 = buf(posizCorrr, 5)
            Forn3 = buf(posizCorrr, 6)
            Forn4 = buf(posizCorrr, 7)
            Forn5 = buf(posizCorrr, 8)
            Forn6 = buf(posizCorrr, 9)

            ' FIDO is passed on as an Object to ToDefaultBytes, not as a typed string.
            Dim eur As Object = buf(posizCorrr, 10)
            ' Target records past the end of the table get a blank record appended. This lets the
            ' copied block grow the table.
            sx_Go(riga + posizCorrr)

            If sx_Eof() Then
                sx_AppendBlank()
            End If

            ' Each field is written with a width of 1024, and each record is committed before
            ' moving on.
            sx_Replace("TIPODOCLEG", 1024, ToDefaultBytes(TipoDocLeg))
            sx_Replace("DESCRIZ", 1024, ToDefaultBytes(Descriz))
            sx_Replace("CLIFO", 1024, ToDefaultBytes(Clifo))
            sx_Replace("AYT_OGGETTI", 1024, ToDefaultBytes(OggettoPreventivo))

            sx_Replace("FORNITORE1", 1024, ToDefaultBytes(Forn1))
            sx_Replace("FORNITORE2", 1024, ToDefaultBytes(Forn2))
            sx_Replace("FORNITORE3", 1024, ToDefaultBytes(Forn3))
            sx_Replace("FORNITORE4", 1024, ToDefaultBytes(Forn4))
            sx_Replace("FORNITORE5", 1024, ToDefaultBytes(Forn5))
            sx_Replace("FORNITORE6", 1024, ToDefaultBytes(Forn6))
            sx_Replace("FIDO", 1024, ToDefaultBytes(eur))
            sx_Commit()

        Next
        sx_Close()

        ' This runs only after a full copy. Both early exits return before it.
        LicenseVerifier.RunProcess(ButtonZoomText, False, False, False)
    End Sub

    ''' <summary>
    ''' Changes only take effect when the form is visible and the background flag is off. Checking
    ''' the box disables the layout controls, unchecking enables them, and either way the choice is
    ''' saved.
    ''' </summary>
    Private Sub RefreshLayoutState(sender As Object, e As EventArgs) Handles chkXLS_FT.CheckStateChanged
        Dim posix As Int16 = _alignment - 1

        If Not _backgroundVisible Then
            If Visible Then
                If chkXLS_FT.Checked Then
                    DisableControls()
                Else
                    EnableControls()
                End If
                SaveLayoutAndNotify()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reverses DisableControls one for one: it shows the frame again and resets both buttons to
    ''' white.
    ''' </summary>
    Private Sub EnableControls()
        cmdSetLayout.Enabled = True
        cmbLayout.Enabled = True
        cmdLogo.Enabled = True
        cmdSfondo.Enabled = True
        cmdPaint.Enabled = True
        FrameScixsaVikpida.Visible = True
        cmdXLS_FT.BackColor = Color.White
        cmdImportCoord.BackColor = Color.White
    End Sub
    Private Sub DisableControls()
        cmdLogo.Enabled = False
        cmdSfondo.Enabled = False
        cmbLayout.Enabled = False
        cmdSetLayout.Enabled = False
        cmdPaint.Enabled = False
        FrameScixsaVikpida.Visible = False
        ' Both buttons share the same OLE color, and SaveLayoutAndNotify also applies it to
        ' cmdImportCoord when checked.
        cmdXLS_FT.BackColor = ColorTranslator.FromOle(12648447)
        cmdImportCoord.BackColor = ColorTranslator.FromOle(12648447)
    End Sub
    ''' <summary>
    ''' Hides the grid, then maps the selected index to a layout file path under the client folders.
    ''' Indexes 4 to 7 map to the same file. An index outside 0 to 8 leaves costante unset.
    ''' </summary>
    Private Sub OnLayoutSelected(sender As Object, e As EventArgs) Handles cmbLayout.SelectedIndexChanged
        Dim costante As String
        Dim straggio(10) As String

        Me.flexLayout.Visible = False

        Select Case cmbLayout.SelectedIndex
            Case 0  'A3/A4 Orizzontale 3x3
                costante = ClientCode + ClientRegion + "XlsSx\A3A4_L_3x3.xlf"
            Case 1  'A3/A4 Orizzontale 4x3
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_03X04.xlf"
            Case 2  'A3/A4 Orizzontale 4x4
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X04.xlf"
            Case 3  'A3/A4 Orizzontale 4x6
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X06.xlf"
            Case 4  'A3/A4 Orizzontale 4x10
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X10.xlf"
            Case 5  'A3/A4 Orizzontale
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X10.xlf"
            Case 6  'A3/A4 Orizzontale
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X10.xlf"
            Case 7  'A3/A4 Orizzontale
                costante = ClientCode + ClientRegion + "XlsSx\A3A4L_04X10.xlf"
            Case 8  'A3/A4 Orizzontale VISUAL BASIC
                costante = ClientCode + ClientRegion + "XlsSx\LIBX03.xlf"
        End Select
    End Sub

    ''' <summary>
    ''' Stores the check box state in record posix + 9 of the opened table. For example, _alignment
    ''' 1 targets record 9. Checked writes "0", unchecked writes an empty value.
    ''' </summary>
    Private Sub SaveLayoutAndNotify()
        Dim valore As String
        Dim codice As Integer
        Dim posix As Int16 = _alignment - 1

        BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
        sx_Go(posix + 9)
        If chkXLS_FT.Checked Then
            cmdImportCoord.BackColor = ColorTranslator.FromOle(12648447)
            codice = 0
            valore = CStr(codice)
            sx_Replace(StringTable.GetString2(77830), 1024, ToDefaultBytes(valore))
        Else
            sx_Replace(StringTable.GetString2(77830), 1024, ToDefaultBytes(""))
        End If
        sx_Commit()
        sx_Close()

        ' The grid is reloaded and saved only after the table is committed and closed, so
        ' LoadLayoutGrid reads the updated record.
        _activeLayoutIndex = posix
        _companyName = "XLS"
        LoadLayoutGrid(posix)
        cmdSalva()

        ' The message shown matches the state just written.
        If chkXLS_FT.Checked Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(173458), MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(173668), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

End Class
End Namespace
