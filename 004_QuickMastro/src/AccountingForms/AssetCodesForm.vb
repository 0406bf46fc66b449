' Lets the user view and edit four account codes: two fund codes and two depreciation codes. They
' are stored in record 1 of the table opened by Data.BatchRunner.OpenReportAmountColumnTable. On
' load the form reads the four codes, looks each one up in the table opened by
' OpenReportTertiaryTable to get its description, and fills the text boxes. Pressing Down or Enter
' in a code box calls SelectConto, which passes values to the account lookup through
' SessionState.AppState and reads the chosen code back from there. OK writes the four codes back
' to record 1 and sets the public Confirmed and FondiContiChecked fields.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Namespace AccountingForms
Partial Friend Class AssetCodesForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to False on load and to True only after a successful OK save, so closing with Cancel or
	''' Escape leaves it False.
	''' </summary>
	Public Confirmed As Boolean
	''' <summary>
	''' Holds the state of chkFondiConti at the moment OK saved, and is False otherwise.
	''' </summary>
	Public FondiContiChecked As Boolean

    ''' <summary>
    ''' Opens a new AccountEntryForm preset to group "8" and mastro "01001". ResetForm runs before
    ''' the presets are assigned, so SelectMatchingMastro sees the preset values.
    ''' </summary>
    Private Sub cmdNewCliente_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewCliente.Click
        Dim f As New Invoicing2.AccountEntryForm

        f.ResetForm()
        f.IsLookupRunning = False
        f.mskGruppo.Text = "8"
        f.mskMastro.Text = "01001"
        f.SelectMatchingMastro()
        f.ShowDialog()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim ConiFondoMat1 As String
        Dim ConiFondoImm1 As String
        Dim ConiAmmImm As String
        Dim ConiAmmMat As String

        ConiFondoImm1 = Trim(txtCodFdoImm.Text)
        ConiFondoMat1 = Trim(txtCodFdoMat.Text)
        ConiAmmImm = Trim(txtCodAmmImm.Text)
        ConiAmmMat = Trim(txtCodAmmMat.Text)

        ' All four codes are required after trimming. If txtCodAmmMat holds only spaces, the
        ' message is shown, nothing is written and the dialog stays open.
        If ConiFondoImm1 = "" Or ConiFondoMat1 = "" Or ConiAmmImm = "" Or ConiAmmMat = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Compilare tutti i mastri del Conto Fondo", MsgBoxStyle.Information, "QuickMastro")
            Exit Sub
        Else

            ' The table is reopened and positioned on record 1, the same record Load reads, so the
            ' four replaced fields overwrite the values that were loaded.
            Data.BatchRunner.OpenReportAmountColumnTable("P.P.", True)

            Apollo.ApolloAPI.sx_Go(1)

            ' Each code is converted with ApolloFormatting.ByteConverter.ToDefaultBytes before it
            ' is written to its field.
            Apollo.ApolloAPI.sx_Replace("PRG_FDO_IMM", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ConiFondoImm1))
            Apollo.ApolloAPI.sx_Replace("PRG_FDO_MAT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ConiFondoMat1))
            Apollo.ApolloAPI.sx_Replace("PRG_AMM_IMM", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ConiAmmImm))
            Apollo.ApolloAPI.sx_Replace("PRG_AMM_MAT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ConiAmmMat))

            ' Commit comes before Close so the four replacements are saved before the table is
            ' released.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()

            If Me.chkFondiConti.CheckState = System.Windows.Forms.CheckState.Checked Then
                FondiContiChecked = True
            Else
                FondiContiChecked = False
            End If
            Confirmed = True
            Me.Close()

        End If


    End Sub

    ''' <summary>
    ''' Closes without saving anything, and Confirmed keeps the False value set in Load.
    ''' </summary>
    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        Dim Cancel As Object

        Cancel = False
		Me.Close()

	End Sub

    ''' <summary>
    ''' F4 opens a blank AccountEntryForm and Escape closes the dialog. Down or Enter in one of the
    ''' four code boxes opens the lookup for that box. Setting the local KeyCode to 0 after a match
    ''' keeps the later If blocks from matching the same key.
    ''' </summary>
    Private Sub AssetCodesForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim NomeCont As Object

        If KeyCode = System.Windows.Forms.Keys.F4 Then
            KeyCode = 0
            Dim f As New Invoicing2.AccountEntryForm

            f.ShowDialog()
        End If

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            KeyCode = 0
            Me.Close()
        End If

        If KeyCode = System.Windows.Forms.Keys.Down Or KeyCode = System.Windows.Forms.Keys.Enter Then
            ' The active control's name is upper-cased so it matches the upper-case Case labels
            ' whatever casing the control names use.
            NomeCont = UCase(Me.ActiveControl.Name)
            Select Case NomeCont
                Case "TXTCODFDOIMM"
                    KeyCode = 0
                    Call SelectConto(1)
                Case "TXTCODFDOMAT"
                    KeyCode = 0
                    Call SelectConto(2)
                Case "TXTCODAMMIMM"
                    KeyCode = 0
                    Call SelectConto(3)
                Case "TXTCODAMMMAT"
                    KeyCode = 0
                    Call SelectConto(4)
                Case Else

            End Select
        Else
            Exit Sub
        End If

    End Sub

	''' <summary>
	''' Resets both result fields, then loads the saved codes and their descriptions into the eight
	''' text boxes.
	''' </summary>
	Private Sub AssetCodesForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim TmpConiFondoMat As Object
		Dim TmpConiFondoImm As Object
		Dim TmpConiAmmImm As Object
		Dim TmpConiAmmMat As Object
		Dim rsgen_MOD, rs_Anag1, rs_Anag2, rs_Anag3

		Confirmed = False
		FondiContiChecked = False

		Dim sDes1 As Object = ""
		Dim sDes2 As Object = ""
		Dim sDes3 As Object = ""
		Dim sDes4 As Object = ""

        ' Record 1 of this table holds the four codes. Each one is read trimmed, and the table is
        ' closed before the description table is opened.
        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)

        Apollo.ApolloAPI.sx_Go(1)

        TmpConiFondoImm = Apollo.ApolloAPI.sx_GetString("PRG_FDO_IMM").Trim
        TmpConiFondoMat = Apollo.ApolloAPI.sx_GetString("PRG_FDO_MAT").Trim
        TmpConiAmmImm = Apollo.ApolloAPI.sx_GetString("PRG_AMM_IMM").Trim
        TmpConiAmmMat = Apollo.ApolloAPI.sx_GetString("PRG_AMM_MAT").Trim()

        Apollo.ApolloAPI.sx_Close()

        Call Data.BatchRunner.OpenReportTertiaryTable("", True)

        ' A code is looked up only when it is not empty. A seek that returns 0 leaves the
        ' description at "", so an unknown code is shown with a blank description.
        If TmpConiFondoImm <> "" Then
            If Apollo.ApolloAPI.sx_Seek(CStr(TmpConiFondoImm)) <> 0 Then

                sDes1 = Apollo.ApolloAPI.sx_GetString("DES").Trim
                rsgen_MOD = Apollo.ApolloAPI.sx_GetString("TIPO")

            End If
        End If


        If TmpConiFondoMat <> "" Then
            If Apollo.ApolloAPI.sx_Seek(CStr(TmpConiFondoMat)) <> 0 Then
                sDes2 = Apollo.ApolloAPI.sx_GetString("DES").Trim
                rs_Anag1 = Apollo.ApolloAPI.sx_GetString("TIPO")

            End If
        End If

        If TmpConiAmmImm <> "" Then
            If Apollo.ApolloAPI.sx_Seek(CStr(TmpConiAmmImm)) <> 0 Then
                sDes3 = Apollo.ApolloAPI.sx_GetString("DES").Trim
                rs_Anag2 = Apollo.ApolloAPI.sx_GetString("TIPO")

            End If
        End If

        If TmpConiAmmMat <> "" Then
            If Apollo.ApolloAPI.sx_Seek(CStr(TmpConiAmmMat)) <> 0 Then
                sDes4 = Apollo.ApolloAPI.sx_GetString("DES").Trim
                rs_Anag3 = Apollo.ApolloAPI.sx_GetString("TIPO")

            End If
        End If
        Apollo.ApolloAPI.sx_Close()

        ' Codes are shown even when their lookup failed, so a stale code stays visible and
        ' editable.
        txtCodFdoImm.Text = CStr(TmpConiFondoImm)
        txtCodFdoMat.Text = CStr(TmpConiFondoMat)
        txtCodAmmImm.Text = CStr(TmpConiAmmImm)
        txtCodAmmMat.Text = CStr(TmpConiAmmMat)

        txtDeskFdoImm.Text = CStr(sDes1)
        txtDeskFdoMat.Text = CStr(sDes2)
        txtDeskAmmImm.Text = CStr(sDes3)
        txtDeskAmmMat.Text = CStr(sDes4)

    End Sub

    ''' <summary>
    ''' Runs the account lookup for box NumConto (1 to 4), checks the category of the chosen account
    ''' and writes the result back to the matching code and description boxes.
    ''' </summary>
    Private Sub SelectConto(ByVal NumConto As Short)
        Dim TmpCodConto As String

        Dim f As New AccountLookup.AccountLookupForm

        ' All eight shared settings are reset to "3" before the Select adjusts the length fields
        ' for the chosen box.
        SessionState.AppState.LunghSottoconto = "3"
        SessionState.AppState.LunghMastro = "3"
        SessionState.AppState.NumeroDecimali = "3"
        SessionState.AppState.FormatoGeneralein = "3"
        SessionState.AppState.FormatoGeneraleout = "3"
        SessionState.AppState.PaddingSn = "3"
        SessionState.AppState.MaskType = "3"
        SessionState.AppState.TipoMastriVb = "3"



        ' Boxes 1 and 2 set LunghSottoconto to "11" and LunghMastro to "9". Boxes 3 and 4 set only
        ' LunghSottoconto to "8", leaving LunghMastro at "3".
        Select Case NumConto
            Case 1
                TmpCodConto = Trim(txtCodFdoImm.Text)
                SessionState.AppState.LunghSottoconto = "11"
                SessionState.AppState.LunghMastro = "9"
            Case 2
                TmpCodConto = Trim(txtCodFdoMat.Text)
                SessionState.AppState.LunghSottoconto = "11"
                SessionState.AppState.LunghMastro = "9"
            Case 3
                TmpCodConto = Trim(txtCodAmmImm.Text)
                SessionState.AppState.LunghSottoconto = "8"
            Case 4
                TmpCodConto = Trim(txtCodAmmMat.Text)
                SessionState.AppState.LunghSottoconto = "8"
        End Select

        ' The current box's text seeds the lookup, and "Tutti" marks the description as not yet
        ' chosen.
        SessionState.AppState.CurrentCode = TmpCodConto
        SessionState.AppState.CurrentDescription = "Tutti"
        SessionState.AppState.VengoDaConfigurazione = False
        f.ActionCode = ""
        ' The dialog is shown only when LookupItemCode("") returns "" and CurrentDescription is
        ' still "Tutti".
        If f.LookupItemCode("") = "" Then
            If SessionState.AppState.CurrentDescription = "Tutti" Then
                f.ShowDialog(Me)
            End If
        End If
        f.Close()
        f.Dispose()
        ' Fund boxes accept categories W, T, D or C, or any code starting "999" or "998". For
        ' example, category "X" with code "998001" passes. A rejected account clears CurrentCode
        ' and CurrentDescription, which empties the box below.
        If NumConto = 1 Or NumConto = 2 Then
            If SessionState.AppState.CategoriaConto <> "W" And SessionState.AppState.CategoriaConto <> "T" And SessionState.AppState.CategoriaConto <> "D" And SessionState.AppState.CategoriaConto <> "C" And _
                Mid(SessionState.AppState.CurrentCode, 1, 3) <> "999" And Mid(SessionState.AppState.CurrentCode, 1, 3) <> "998" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Si prega di inserire nel Conto Fondi un conto di Cat 'W' o 'T' ", MsgBoxStyle.Information, "QuickMastro")
                SessionState.AppState.CurrentCode = ""
                SessionState.AppState.CurrentDescription = ""
            End If
        Else
            ' Depreciation boxes need category C and a code starting with "8". For example,
            ' category C with code "701000" is rejected.
            If SessionState.AppState.CategoriaConto <> "C" Or Mid(SessionState.AppState.CurrentCode, 1, 1) <> "8" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Si prega di inserire nel Conto Fondi un conto di Cat 'C' ", MsgBoxStyle.Information, "QuickMastro")
                SessionState.AppState.CurrentCode = ""
                SessionState.AppState.CurrentDescription = ""
            End If

        End If
        ' The description is cut to 30 characters and focus moves to the next code box. Box 4
        ' keeps focus because it is the last box.
        Select Case NumConto
            Case 1
                txtCodFdoImm.Text = SessionState.AppState.CurrentCode
                txtDeskFdoImm.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
                Me.txtCodFdoMat.Focus()
            Case 2
                txtCodFdoMat.Text = SessionState.AppState.CurrentCode
                txtDeskFdoMat.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
                Me.txtCodAmmImm.Focus()
            Case 3
                txtCodAmmImm.Text = SessionState.AppState.CurrentCode
                txtDeskAmmImm.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
                Me.txtCodAmmMat.Focus()
            Case 4
                txtCodAmmMat.Text = SessionState.AppState.CurrentCode
                txtDeskAmmMat.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
                Me.txtCodAmmMat.Focus()

        End Select

    End Sub

End Class
End Namespace
