' Maintains a table of document-type codes through the sx_ record calls, showing them as a combo
' list and reloading that list after every change. Carica resets all inputs and refills cTipoDoc
' from the table, and each of the align, erase and save handlers ends by calling it. Each handler
' opens the table through BatchRunner.RunOrderedGroupBatch before seeking, and closes it before
' reloading. Aligning copies into the table any code that is missing from a numbered backup file.
' Erasing removes the row whose key matches the typed code.
Imports System
Imports System.IO
Imports System.Math
Imports System.Net.Mail
Imports Apollo.ApolloAPI
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports AmountTools
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkCompensoTerzi As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel

    Private ActiveMdi As Boolean
    Private CaricoTipoDocDaaggiungere As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AppHelpers.StyleStatusBar(StatusBar1)
        txtMaschera.Text = ""

        ' chkSuReddito stays enabled only when AppState.CacheMinutes equals exactly 4.
        If AppState.CacheMinutes <> 4 Then
            chkSuReddito.Enabled = False
        End If

        Call Carica()


    End Sub

    Private Sub cmdAllinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllinea.Click

        Dim ct, xNumBack As Integer
        Dim nome, nomeint As String
        Dim xCodTipDoc As String
        ' Each backup row is copied whole through this buffer, so a record must fit in 15000
        ' bytes.
        Dim xrec(15000) As Byte

        If MsgBoxOverrides.MsgBox(StringTable.GetString2(331740), MsgBoxStyle.Information + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then Exit Sub

        ' The backup number is one less than AppState.ClientNote. For example, a note of 7 gives
        ' 6, formatted with the table's format string.
        nomeint = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))

        nome = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportStampText & nomeint & StringTable.GetString2(177556)

        If Not File.Exists(nome) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(331882) & nomeint & StringTable.GetString2(331932), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Call sx_CloseAll()
            Exit Sub
        End If

        ' xNumBack is the work-area handle of the backup file, and the loop switches between it
        ' and BatchRunner.FourthCursor2.
        xNumBack = BatchRunner.TryOpenUniqueFile(nome, "", StringTable.GetString2(396))
        Call sx_GoTop()
        Call BatchRunner.RunOrderedGroupBatch(StringTable.GetString2(70), True)
        'azzero il contatore
        ct = 0
        Do
            Call sx_Select(CType(xNumBack, Int16))
            ' The loop ends only at the end of the backup file, and no row count limits it.
            If sx_Eof() <> 0 Then Exit Do
            xCodTipDoc = sx_GetString(StringTable.GetString2(155448))
            Call sx_GetRecord(xrec)
            Call sx_Select(BatchRunner.FourthCursor2)
            ' Keys are padded or cut to exactly five characters, so "AB" is sought as "AB" plus
            ' three spaces. A zero result means the key is absent, so only missing codes are
            ' appended. Codes that already exist are left unchanged.
            If sx_Seek(Mid(xCodTipDoc & Space(5), 1, 5)) = 0 Then
                Call sx_AppendBlank()
                Call sx_PutRecord(xrec)
                Call sx_Commit()
                ct = ct + 1
            End If
            ' The seek or append switched the current area to the target table, so the backup must
            ' be selected again before skipping, or the wrong table would advance.
            Call sx_Select(CType(xNumBack, Int16))
            Call sx_Skip(1)
        Loop
        MsgBoxOverrides.MsgBox(StringTable.GetString2(331964) & ct & StringTable.GetString2(331986), MsgBoxStyle.Information, StringTable.GetString2(1720))
        ' Every area is closed here, so Carica can open its own table again from a clean state.
        Call sx_CloseAll()
        Call Carica()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    Private Sub cmdErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdErase.Click

        Dim chk As MsgBoxResult
        Dim CodTipDoc As String

        CodTipDoc = Trim(txtMaschera.Text)

        ' An empty code does nothing and shows no message.
        If CodTipDoc = "" Then

        Else
            chk = MsgBoxOverrides.MsgBox(StringTable.GetString2(332024), MsgBoxStyle.OkCancel, StringTable.GetString2(1720))
            If chk = vbOK Then
                Call BatchRunner.RunOrderedGroupBatch(StringTable.GetString2(70), True)
                ' The typed code is uppercased and padded to five characters, the same key shape
                ' the align loop uses.
                If sx_Seek(Mid(UCase(txtMaschera.Text) & Space(5), 1, 5)) <> 0 Then
                    Call sx_Delete()
                    ' The packed table is rewritten, so the reloaded combo no longer lists the
                    ' deleted code.
                    Call sx_Pack()
                    Call sx_Close()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(332106), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Call Carica()
                Else
                    Call sx_Close()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(332148), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Call Carica()
                End If
            Else
            End If
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim StateVar As Boolean
        Dim risultato As Integer

        StateVar = IsMaskValid()

        If StateVar = False Then Exit Sub

        risultato = 0
        ' The form reloads only when SaveEntries leaves risultato at 1. Any other value keeps the
        ' user's input on screen.
        If Trim(txtMaschera.Text) <> "" Then
            Call SaveEntries(risultato)
            If risultato = 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(332196), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Call Carica()
            End If
        End If

    End Sub

    Private Sub AccountingEntryForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If ActiveMdi = True Then ActiveMdi = False

    End Sub

    Private Sub AccountingEntryForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Resets every input to its empty state and rebuilds the cTipoDoc list from the table. The
    ''' align, erase and save handlers each call it after they change the table.
    ''' </summary>
    Private Sub Carica()

        Dim ChiaveTipoDoc, NomeTipoDoc, CodiceCausale As String

        'Flag per sapere se siamo in carica
        CaricoTipoDocDaaggiungere = True

        cmdAllinea.Enabled = True
        chkSuReddito.Checked = True
        _txtCodAttivo_0.Text = ""
        _txtCodAttivo_1.Text = ""
        _txtCodAttivo_2.Text = ""
        _txtCodAttivo_3.Text = ""
        _txtCodAttivo_4.Text = ""
        _txtCodAttivo_5.Text = ""
        _txtCodAttivo_6.Text = ""

        ' Controls in FrameConti are matched by a substring of their name: one group is cleared,
        ' and the other is set to a fixed default text.
        For Each ct As Control In FrameConti.Controls
            If ct.Name.Contains(StringTable.GetString2(121906)) Then ct.Text = ""
            If ct.Name.Contains(StringTable.GetString2(332238)) Then ct.Text = StringTable.GetString2(64)
        Next ct
        txtDeskMask.Text = ""
        txtMaschera.Text = ""
        txtMaschera.Enabled = True
        txtMaschera.ReadOnly = False
        cTipoDoc.Enabled = True
        ' Both frames are left disabled, and nothing in Carica enables them again.
        FrameDesk.Enabled = False
        FrameConti.Enabled = False

        Me.cTipoDoc.Items.Clear()
        Call BatchRunner.RunOrderedGroupBatch("", True)
        Call sx_GoTop()
        Do Until sx_Eof() <> 0
            CodiceCausale = sx_GetString(StringTable.GetString2(155448))
            NomeTipoDoc = sx_GetString(StringTable.GetString2(279852)).Trim
            ChiaveTipoDoc = sx_GetString(StringTable.GetString2(279872))
            ' Each entry is the raw code, two spaces and the trimmed name. The code itself is not
            ' trimmed, so its padding stays in the text.
            Me.cTipoDoc.Items.Add(CodiceCausale + Space(2) + NomeTipoDoc)

            Call sx_Skip(1)
        Loop
        Call sx_Close()
        ' The flag goes back to False only after the list is fully rebuilt and the table is
        ' closed.
        CaricoTipoDocDaaggiungere = False

    End Sub

End Class
End Namespace
