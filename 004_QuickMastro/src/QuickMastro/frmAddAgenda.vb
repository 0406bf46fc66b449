' Windows Forms dialog that adds or edits one agenda event in the indexed table reached through
' the sx_ calls, with an optional attached file. The caller sets the public fields before showing
' the form, and for an edit calls LoadEvento to fill the controls from the record keyed by
' pubProgNew. cmdOK_Click validates the input, then either rewrites the found record or appends
' one numbered after the last. It writes every field, commits, and copies the chosen attachment.
' The attachment buttons only change pubNewFileAllegato and pubNumAllegato, which the save step
' reads.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports SessionState

Namespace QuickMastro
Public Class frmAddAgenda
    Public pubIsFromMenu As Boolean = False
    ''' <summary>
    ''' Read by the caller after the form closes; set to the Escape key code (27) on Escape or on a
    ''' user close.
    ''' </summary>
    Public pubResult As Integer = 0
    Public pubIsModifica As Boolean = False
    Public pubIsAdd As Boolean = False
    Public pubNumAllegato As String = ""
    ''' <summary>
    ''' Full path of the file to copy on save; LoadEvento also fills it from the stored FILEURL.
    ''' </summary>
    Public pubNewFileAllegato As String = ""
    ''' <summary>
    ''' PROG key of the record to load or update, a nine-digit zero-padded number.
    ''' </summary>
    Public pubProgNew As String = ""
    Public pubURLFileAllegato As String = ""

    ''' <summary>
    ''' Although named Load, this handles Shown. When opened from the menu, it positions the form
    ''' from AppState values and applies the header colour, switching controls to white text when
    ''' that colour is dark by the 175 threshold.
    ''' </summary>
    Private Sub frmAddAgenda_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

        If pubIsFromMenu Then
            Me.Left = AppState.FormLeft : Me.Top = AppState.ItemCount
            AppUtilities.PositionForm(Me, AppState.FormLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If

        ' Defaults for a new event are today's date as dd/MM/yyyy, the current user and the active
        ' status.
        If pubIsAdd Then
            txtData.Value = Now.ToString("dd/MM/yyyy")
            txtUtente.Text = AppState.CurrentUserName
            Me.RB_ATTIVO.Checked = True
        End If

    End Sub


    Private Sub frmAddAgenda_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Zeroing KeyAscii marks the Escape key as handled once the form is closing.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            pubResult = System.Windows.Forms.Keys.Escape
            KeyAscii = 0
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmAddAgenda_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' The form is hidden first; Cancel is read and written back unchanged, so closing always
        ' proceeds.
        Me.Visible = False

        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            pubResult = System.Windows.Forms.Keys.Escape
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim Dati_OK As Boolean = False

        ' Whitespace-only text counts as empty because of Trim.
        If txtOggetto.Text.Trim() = "" Then
            MsgBox("OGGETTO OBBLIGATORIO!", vbExclamation + vbOKOnly, AppState.ProductName)
            Exit Sub
        End If

        Dim XData As String = txtData.Text
        Dim XOra As String = DTP_ORA.Value.ToString("HH:mm")
        Dim XOggetto As String = txtOggetto.Text.TrimEnd
        Dim XDescrizione As String = txtDescrizione.Text.TrimEnd
        Dim XUtente As String = Trim(txtUtente.Text)
        Dim XCodice As String = Trim(txtCodice.Text)
        Dim XStato As String

        If RB_ATTIVO.Checked Then
            XStato = "A"
        Else
            XStato = "C"
        End If

        ' If the date does not parse, the handler ends with no message and nothing is saved.
        If IsDate(XData) = True And XOra <> "" Then
            Dati_OK = True
        End If

        Dim XFileAllegato As String = ""

        If Dati_OK = True Then
            BatchRunner.WaitForTertiaryUse("A")

            ' A new code number is drawn only when an attachment is chosen; it is stored in
            ' ALLEGATO and used as the copy destination.
            If Trim(pubNewFileAllegato) <> "" Then
                XFileAllegato = AppHelpers.NextCodeNumber()
            End If
            sx_Select(BatchRunner.Setting97)
            sx_SetOrder(sx_TagArea("AGENDA"))
            Dim XProg As String
            ' The record is updated in place only in edit mode and only when the key is found;
            ' otherwise a new record is appended.
            If pubIsModifica = True AndAlso pubProgNew <> "" AndAlso sx_Seek(pubProgNew) <> 0 Then
                XProg = pubProgNew
            Else
                sx_GoBottom()
                Dim ZProg As String
                ' On an empty table the count starts at zero, so the first PROG is 000000001. For
                ' example, a last PROG of 000000041 gives Val 41 + 1 = 42, formatted as 000000042.
                ' This relies on GoBottom in this order landing on the highest key.
                If sx_Eof() <> 0 Then
                    ZProg = "000000000"
                Else
                    ZProg = sx_GetString("PROG").Trim()
                End If
                XProg = (Val(ZProg) + 1).ToString("000000000")
                sx_AppendBlank()
                sx_Replace("PROG", 1024, ByteConverter.ToDefaultBytes(XProg))
            End If

            ' Reorders dd/MM/yyyy into yyyyMMdd by taking characters 7-10, then 4-5, then 1-2.
            Dim XData1 As String = Mid(XData, 7, 4) & Mid(XData, 4, 2) & Mid(XData, 1, 2)
            ' The padding keeps Mid within the string; an HH:mm value comes out unchanged.
            XOra &= Space(5)
            Dim XOra1 As String = Mid(XOra, 1, 2) & ":" & Mid(XOra, 4, 2)

            sx_Replace("DATA", 1024, ByteConverter.ToDefaultBytes(XData1))
            sx_Replace("ORA", 1024, ByteConverter.ToDefaultBytes(XOra1))
            sx_Replace("COD_AG", 1024, ByteConverter.ToDefaultBytes(XCodice))
            sx_Replace("OGGETTO", 1024, ByteConverter.ToDefaultBytes(XOggetto))
            sx_Replace("DESCR", 1024, ByteConverter.ToDefaultBytes(XDescrizione))
            sx_Replace("UTENTE", 1024, ByteConverter.ToDefaultBytes(XUtente))
            sx_Replace("STATO", 1024, ByteConverter.ToDefaultBytes(XStato))
            sx_Replace("ALLEGATO", 1024, ByteConverter.ToDefaultBytes(XFileAllegato))
            Dim UrlFileAllegato As String = ""
            If pubNewFileAllegato <> "" Then
                ' Only the file name is stored, without its directory.
                UrlFileAllegato = System.IO.Path.GetFileName(pubNewFileAllegato)
            End If
            sx_Replace("FILEURL", 1024, ByteConverter.ToDefaultBytes(UrlFileAllegato))
            ' The record is committed before the file copy and before the work area is closed.
            sx_Commit()

            If Trim(XFileAllegato) <> "" Then
                If Trim(pubNewFileAllegato) <> "" Then
                    AppHelpers.CopyFiles(pubNewFileAllegato, XFileAllegato)
                End If
            End If

            sx_Close()

            MsgBox("Evento inserito correttamente.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, AppState.ProductName)

            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' The caller must set pubProgNew first. This reverses the save format: yyyyMMdd becomes
    ''' dd/MM/yyyy, and the hour and minute are placed on today's date.
    ''' </summary>
    Public Sub LoadEvento()
        BatchRunner.WaitForTertiaryUse("")
        sx_SetOrder(sx_TagArea("AGENDA"))
        If pubProgNew <> "" AndAlso sx_Seek(pubProgNew) <> 0 Then
            Dim XData As String = sx_GetString("DATA")
            Dim XOra As String = sx_GetString("ORA")
            Dim ZOra As Integer = Val(Mid(XOra, 1, 2))
            Dim ZMin As Integer = Val(Mid(XOra, 4, 2))

            Me.DTP_ORA.Value = New Date(Now.Year, Now.Month, Now.Day, ZOra, ZMin, 0)
            Me.txtData.Text = Mid(XData, 7, 2) & "/" & Mid(XData, 5, 2) & "/" & Mid(XData, 1, 4)
            Me.txtCodice.Text = sx_GetString("COD_AG")
            Me.txtOggetto.Text = sx_GetString("OGGETTO").TrimEnd
            Me.txtDescrizione.Text = sx_GetString("DESCR").TrimEnd
            Me.txtUtente.Text = sx_GetString("UTENTE").TrimEnd
            Dim XStato As String = sx_GetString("STATO").TrimEnd
            ' Because this fills pubNewFileAllegato, a later OK treats the stored name as a chosen
            ' attachment. A bare file name is checked against the process's current directory.
            pubNewFileAllegato = sx_GetString("FILEURL").TrimEnd
            If System.IO.File.Exists(pubNewFileAllegato) Then
                Me.btnShowAllegato.Visible = True
            End If

            ' A status other than A or C leaves both radio buttons as they were.
            If XStato = "A" Then Me.RB_ATTIVO.Checked = True
            If XStato = "C" Then Me.RB_CHIUSO.Checked = True
        End If
        sx_Close()
    End Sub

    Private Sub btnShowAllegato_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnShowAllegato.Click
        ' Opens the name in pubNumAllegato, not the path held in pubNewFileAllegato.
        Dim FileToShow As String = Trim(pubNumAllegato)
        AppHelpers.OpenFileExternally("", FileToShow)
    End Sub

    Private Sub btnDelAllegato_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelAllegato.Click
        ' Deletes the file at that path from disk before clearing both attachment fields.
        If System.IO.File.Exists(pubNewFileAllegato) Then
            System.IO.File.Delete(pubNewFileAllegato)
        End If
        pubNumAllegato = ""
        pubNewFileAllegato = ""
        btnDelAllegato.Visible = False
        btnShowAllegato.Visible = False
    End Sub

    Private Sub btnAddAllegato_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddAllegato.Click
        Dim load_Renamed As New OpenFileDialog
        load_Renamed.Title = "Carica File"
        load_Renamed.Multiselect = False
        ' Only a confirmed choice replaces the path; the dialog is disposed either way.
        If load_Renamed.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            pubNewFileAllegato = load_Renamed.FileName.Trim()
            btnDelAllegato.Visible = True
        End If
        load_Renamed.Dispose()
    End Sub
End Class
End Namespace
