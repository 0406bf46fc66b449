' Copies and flags print-layout records kept in tables that are reached through the sx_ record
' calls. The constructor prepares paths and the column list. Toggling chkXLS_FT switches the
' layout controls off or on, then CommitImport writes a flag into one table record, reloads the
' layout and saves it. WriteRecords copies a block of 200 records, eleven fields each, from a
' source position to the position found by a tag seek. Each table routine opens its table, moves
' by record number, replaces fields, commits and closes, so no table stays open between calls.
Imports Apollo.ApolloAPI

Namespace LayoutDesigner
Partial Friend Class PrintLayoutForm
	Inherits System.Windows.Forms.Form
    '--------------------------------------------------------------------------------ApolloFORM
#Region " WINDOWS FORM DESIGNER "
#End Region

    '---Public

    '---Private
    Private _cellValues(200, 10) As Object
    Public LayoutIndex As Short = 1

    Private _cellSeparator As String = ""
    Private _isBusy As Boolean = False

#Region " --- ROUTINE --- "
	Public Sub New()

		' la chiamata è richiesta da Progettazione Windows Form.
		Call InitializeComponent()
		' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()

        Call FitToMainScreen()

        _cellSeparator = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(172470)
        If My.Application.Info.DirectoryPath.ToUpper.EndsWith(Resources2.StringTable.GetString2(172498)) Then _cellSeparator = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(172532)
        If My.Application.Info.DirectoryPath.ToUpper.EndsWith(Resources2.StringTable.GetString2(172570)) Then _cellSeparator = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(172580)

        _isLogoEnabled = True

        ' Eleven resource strings are concatenated in this order, so inserting or reordering lines
        ' changes the resulting list.
        _columnComboList &= Resources2.StringTable.GetString2(172624)
        _columnComboList &= Resources2.StringTable.GetString2(172640)
        _columnComboList &= Resources2.StringTable.GetString2(172686)
        _columnComboList &= Resources2.StringTable.GetString2(172716)
        _columnComboList &= Resources2.StringTable.GetString2(172738)
        _columnComboList &= Resources2.StringTable.GetString2(172756)
        _columnComboList &= Resources2.StringTable.GetString2(172774)
        _columnComboList &= Resources2.StringTable.GetString2(172794)
        _columnComboList &= Resources2.StringTable.GetString2(172814)
        _columnComboList &= Resources2.StringTable.GetString2(172850)
        _columnComboList &= Resources2.StringTable.GetString2(172884)

        _currentIndex = 1
        _isBackgroundEnabled = False

        ' A file named from the license owner plus a suffix is deleted at startup if present, so
        ' every form instance starts without it.
        Dim sx_SKIN_FILE_PathName As String = SessionState.AppState.LicenseOwner & Resources2.StringTable.GetString2(172906)

        If System.IO.File.Exists(sx_SKIN_FILE_PathName) Then Kill(sx_SKIN_FILE_PathName)

	End Sub

    'WriteRecords
    Public Sub WriteRecords(ByVal nFileNum As Integer, ByVal [type] As Short)

        Dim sxLay1, sxLay2, sxLay3, sxLay4, sxLay5 As String
        Dim sxLay6, sxLay7, sxLay8, sxLay9, sxLay10 As String
        Dim sxRecBeforeSearch As Integer
        Dim io As Integer    'indice riga da 1 a 200
        Dim sx_TAG As String

        ' Types outside 0 to 3 leave sx_TAG unset unless the checkbox below supplies it.
        Select Case [type]
        Case 0
            sx_TAG = Resources2.StringTable.GetString2(54286)
        Case 1
            sx_TAG = Resources2.StringTable.GetString2(172916)
        Case 2
            sx_TAG = Resources2.StringTable.GetString2(172926)
        Case 3
            sx_TAG = Resources2.StringTable.GetString2(172936)
        End Select

        If chkXLS_FT.Checked = True Then
            ' When chkXLS_FT is checked, the tag becomes a fixed prefix plus type + 1. For
            ' example, type 2 gives the suffix "3".
            sx_TAG = Resources2.StringTable.GetString2(172946) & Trim(CStr([type] + 1))
        End If

        Call Data.BatchRunner.RunLaneSequence(Resources2.StringTable.GetString2(70), True)

        Call sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))

        ' The seek sets the destination start. If it lands on record 51, sxRecBeforeSearch is 50,
        ' so io = 1 writes record 51. If the seek returns 0, the value stays 0 and writing starts
        ' at record 1.
        If sx_Seek(sx_TAG & Resources2.StringTable.GetString2(67118)) <> 0 Then sxRecBeforeSearch = sx_RecNo() - 1

        ' The index is closed once the seek has given the start; after this the loop moves only by
        ' record number.
        Call sx_CloseIndexes()

        For io = 1 To 200
            ' The source row is io offset by nFileNum. For example, nFileNum = 400 reads records
            ' 401 to 600.
            Call sx_Go(io + nFileNum)
            If sx_Eof() <> 0 Then
                ' Running out of source rows closes everything and returns. Rows already committed
                ' stay written, and the RunProcess call at the end is skipped.
                Call sx_CloseAll()
                Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(172960), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

                Exit Sub
            End If

            sxLay1 = sx_GetString(Resources2.StringTable.GetString2(172992)).Trim
            sxLay2 = sx_GetString(Resources2.StringTable.GetString2(173004)).Trim
            sxLay3 = sx_GetString(Resources2.StringTable.GetString2(173014)).Trim
            sxLay4 = sx_GetString(Resources2.StringTable.GetString2(173024)).Trim
            sxLay5 = sx_GetString(Resources2.StringTable.GetString2(173034)).Trim
            sxLay6 = sx_GetString(Resources2.StringTable.GetString2(173050)).Trim
            sxLay7 = sx_GetString(Resources2.StringTable.GetString2(173074)).Trim
            sxLay8 = sx_GetString(Resources2.StringTable.GetString2(173094)).Trim
            sxLay9 = sx_GetString(Resources2.StringTable.GetString2(173110)).Trim
            sxLay10 = sx_GetString(Resources2.StringTable.GetString2(173134)).Trim
            Dim sxLay11 As Object = (sx_GetString(Resources2.StringTable.GetString2(173154))).Trim


            Call sx_Go(sxRecBeforeSearch + io)


            ' The destination may lie past the last record, so a blank one is appended first and
            ' the replaces fill it.
            If sx_Eof() <> 0 Then Call sx_AppendBlank()

            Call sx_Replace(Resources2.StringTable.GetString2(172992), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay1))
            Call sx_Replace(Resources2.StringTable.GetString2(173004), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay2))
            Call sx_Replace(Resources2.StringTable.GetString2(173014), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay3))
            Call sx_Replace(Resources2.StringTable.GetString2(173024), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay4))
            Call sx_Replace(Resources2.StringTable.GetString2(173034), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay5))
            Call sx_Replace(Resources2.StringTable.GetString2(173050), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay6))
            Call sx_Replace(Resources2.StringTable.GetString2(173174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay7))
            Call sx_Replace(Resources2.StringTable.GetString2(173094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay8))
            Call sx_Replace(Resources2.StringTable.GetString2(173110), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay9))
            Call sx_Replace(Resources2.StringTable.GetString2(173194), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxLay10))
            Call sx_Replace(Resources2.StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(sxLay11)))
            ' Each row is committed on its own, one commit per copied record.
            Call sx_Commit()

        Next io

        Call sx_Close()

        Call Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonPreviousText, False, False, False)


    End Sub
    'OnFormVisibleChanged
    Private Sub OnFormVisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkXLS_FT.CheckStateChanged

        ' CShort throws OverflowException if _currentIndex - 1 falls outside the Short range.
        Dim sx_Test As Short = CShort(_currentIndex - 1)

        ' The handler does nothing while _isBackgroundEnabled is True or the form is hidden. Only
        ' a visible, idle form reacts to the checkbox.
        If _isBackgroundEnabled = True Then Exit Sub
        If Me.Visible = False Then Exit Sub

        If chkXLS_FT.Checked Then
            Call DisableControls()
        Else
            Call EnableControls()
        End If

        ' The import runs after the controls are switched, whichever way the box was toggled.
        Call CommitImport()

    End Sub

    ''' <summary>
    ''' Mirrors DisableControls: it re-enables the same five controls, shows the frame and resets
    ''' both button colours to white.
    ''' </summary>
    Private Sub EnableControls()
        cmdSetLayout.Enabled = True
        cmbLayout.Enabled = True
        cmdLogo.Enabled = True
        cmdSfondo.Enabled = True
        cmdPaint.Enabled = True
        FrameScixsaVikpida.Visible = True
        Me.cmdXLS_FT.BackColor = Drawing.Color.White
        Me.cmdImportCoord.BackColor = Drawing.Color.White
    End Sub

    Private Sub DisableControls()
        cmdLogo.Enabled = False
        cmdSfondo.Enabled = False
        cmbLayout.Enabled = False
        cmdSetLayout.Enabled = False
        cmdPaint.Enabled = False
        FrameScixsaVikpida.Visible = False
        ' The OLE colour marks both buttons while the layout controls are locked.
        Me.cmdXLS_FT.BackColor = Drawing.ColorTranslator.FromOle(&HC0FFFF)
        Me.cmdImportCoord.BackColor = Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    'ShowLayoutDescription
    Private Sub ShowLayoutDescription(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLayout.SelectedIndexChanged
        Dim s As String
        Dim ss(10) As String

        ' The grid is hidden on every selection change before the path is built.
        flexLayout.Visible = False

        Select Case cmbLayout.SelectedIndex
        Case 0
            ' Each path is client code, then region, then a suffix. Indices 4 to 7 share one
            ' suffix, and any other index leaves s unset.
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173214)
        Case 1
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173262)
        Case 2
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173294)
        Case 3
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173344)
        Case 4
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173374)
        Case 5
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173374)
        Case 6
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173374)
        Case 7
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173374)
        Case 8
            s = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(173402)
        End Select


    End Sub

    'CommitImport
    Private Sub CommitImport()
        Dim c_sx_Replace_Value As String
        Dim codeX As Integer
        Dim sx_Test As Short = CShort(_currentIndex - 1)

        Call Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)              'apro tr_lotti.dbf
        ' The target record is _currentIndex - 1 + 5. For example, _currentIndex = 1 gives sx_Test
        ' = 0, so the record is 5.
        Call sx_Go(sx_Test + 5)

        If chkXLS_FT.Checked = True Then

            cmdImportCoord.BackColor = Drawing.ColorTranslator.FromOle(&HC0FFFF)
            ' Checked writes the text "0" into the field. Unchecked writes an empty value, so the
            ' field holds either "0" or nothing.
            codeX = 0
            c_sx_Replace_Value = CStr(codeX)
            Call sx_Replace(Resources2.StringTable.GetString2(173436), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c_sx_Replace_Value))
        Else
            Call sx_Replace(Resources2.StringTable.GetString2(173436), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
        End If

        Call sx_Commit()

        ' The table is committed and closed before LoadLayout runs, so the reload reads the value
        ' just written.
        Call sx_Close()

        ' _layoutKind and _currentFilter must be set before LoadLayout, which receives the same
        ' sx_Test index.
        _layoutKind = sx_Test
        _currentFilter = Resources2.StringTable.GetString2(54286)

        Call LoadLayout(sx_Test)
        cmdSalva()

        If chkXLS_FT.Checked = True Then

            ' The message depends on the checkbox state, read again after the save.
            Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(173458), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

        Else
            Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(173668), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

        End If

    End Sub
#End Region

End Class
End Namespace
