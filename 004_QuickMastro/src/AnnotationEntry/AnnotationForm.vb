' Lets the user create a new year archive for the current company, proposing a default year in the
' constructor from AppState.CurrentFile and AppHelpers.GetNextYear. OK or F10 runs Salvateuro,
' which hides the form, checks that the year table does not already exist, creates the company and
' year folders, and deploys profile files. It then switches AppState to the new year, rebuilds
' tables and resets fields in two tables, and finally restores the previous AppState and writes
' back-references into the restored table. Cancel or Escape closes the form, first invoking the
' MDI parent's home button when there is one. The Shown handler cancels at once if the proposed
' year's table is already present.
Option Strict Off
Option Explicit On

Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports ApolloFormatting
Imports Data
Imports FileServices
Imports Connections
Imports Maintenance2
Imports App.Launcher
Imports App.Deployment
Imports AmountTools
Imports ControlTheming

Namespace AnnotationEntry
Friend Class AnnotationForm
	Inherits System.Windows.Forms.Form
	'U415//GESTIONE AZIENDE
	Dim notutte As String
	''' <summary>
	''' Holds the proposed year so that txtAnno_Validating can fall back to it when the typed value
	''' is not numeric or is zero.
	''' </summary>
	Dim defaultYear As String = ""
	Dim yearCode As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim checkletto As String
        Dim annoProssimo As String

        AppUtilities.AutoForeColorControls(Me)
        AppHelpers.StyleStatusBar(StatusBar1)
        ' Takes the text before the first comma. For example, "ABC,X" gives InStr 4 and size 3, so
        ' "ABC". With no comma, InStr returns 0 and the whole trimmed length is used.
        Dim size As Integer = InStr(1, AppState.CurrentFile, ",", CompareMethod.Text) - 1
        If size <= 0 Then size = Len(Trim(AppState.CurrentFile))
        txtSiglaAZD.Text = Mid(AppState.CurrentFile, 1, size)
        txtDescriAZD.Text = txtSiglaAZD.Text
        checkletto = AppState.SpacerTwenty
        annoProssimo = AppHelpers.GetNextYear()
        ' Proposes the year before the one GetNextYear returns, with a "19" prefix: "98" becomes
        ' "1997".
        txtAnno.Text = "19" & (Val(annoProssimo) - 1).ToString("00")
        defaultYear = txtAnno.Text
    End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        ' When hosted as an MDI child, the main menu's home button handler runs before the form
        ' closes.
        If MyBase.MdiParent IsNot Nothing Then
            CType(MyBase.MdiParent, frm__MainMenu).btnHome_ClickButtonArea(Nothing, Nothing)
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub cmdok_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        ' A return of 0 closes the form. The branch that finds an existing year table exits
        ' without assigning a result, so it also returns 0 and closes. Any -1 falls through to
        ' re-show the form hidden by Salvateuro.
        If Salvateuro() = 0 Then
            If MyBase.MdiParent IsNot Nothing Then
                CType(MyBase.MdiParent, frm__MainMenu).btnHome_ClickButtonArea(Nothing, Nothing)
                Me.Close()
            Else
                Me.Close()
            End If
            Exit Sub
        End If
        Me.Show()
    End Sub

    Private Sub AnnotationForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F10 Then
            cmdok_Click_1(OkButton, New System.EventArgs())
            ' Clearing the code stops F10 from being tested again by the Escape check below.
            KeyCode = 0
        End If
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            cmdAnnulla_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub AnnotationForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim keyAscii As Short = Asc(eventArgs.KeyChar)

        ' Keys.Escape is 27, the same value as the ESC character code, so this comparison on a
        ' character works.
        If keyAscii = System.Windows.Forms.Keys.Escape Then	'chiude le finestre con esc
            cmdAnnulla_Click(Nothing, Nothing)
        Else
            'CHIUDE DA TASTIERA
        End If

        eventArgs.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Function Salvateuro() As Integer

        ' Any runtime error below jumps to errore, which re-shows the form, reports
        ' Err.Description and returns -1.
        On Error GoTo errore
        Dim trovato As Integer
        Dim description, tutt, Cdodeno_cliente As String

        Me.Hide()

        ' Characters 3 and 4 of the four-digit year give the two-digit code: "1997" gives "97". A
        ' shorter entry such as "5" yields an empty string, which Val and "00" turn into "00".
        Dim yearText As String = Mid(txtAnno.Text, 3, 2)

        yearCode = Val(yearText).ToString("00")
        '*
        '* Creazione Cartella Azienda
        '*
        txtSiglaAZD.Text = UCase(txtSiglaAZD.Text)
        Cdodeno_cliente = txtSiglaAZD.Text
        description = txtDescriAZD.Text
        tutt = AppState.SpacerTwenty
        ' AppState.SpacerTwenty is part of every year-table path, so a blank value stops the
        ' operation before anything is created.
        If Len(Trim(tutt)) = 0 Then
            MsgBox("Manca il progressiuvo dell'unita di lavoro crearla, correggerla o avvertire l'amministratore ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "QuickStudio NET")
            Return -1
        End If
        Dim filePath As String
        filePath = AppState.ClientCode & AppState.ClientRegion & tutt & AppState.ReportSourceText & yearCode & ".dbf"

        ' The year table is looked up with the same path pattern the Shown handler uses, but with
        ' the new two-digit code.
        If System.IO.File.Exists(filePath) Then
            MsgBox("Attenzione : ANNO esistente", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "QuickStudio NET")
            Me.Show()
            Exit Function
        End If

        Dim currentNote As String
        currentNote = AppState.ClientNote
        Dim Cdirpat_poraz, Cdirdat_poraz As String
        ' Company folder: client code, region, trimmed company code and a fixed suffix. It is
        ' created only when missing.
        Cdirdat_poraz = AppState.ClientCode & AppState.ClientRegion & Trim(Cdodeno_cliente) & StringTable.GetString2(423406)
        yearCode = Trim(yearCode)

        If Not System.IO.Directory.Exists(Cdirdat_poraz) Then
            MkDir(Cdirdat_poraz)
        End If
        Dim tablePath As String
        tablePath = Cdirdat_poraz & StringTable.GetString2(37208) & AppState.ReportSourceText & currentNote & ".dbf"
        filePath = Cdirdat_poraz & StringTable.GetString2(37208) & AppState.ReportSourceText & yearCode & ".dbf"

        ' Stops if a directory already exists at the year table's path inside the company folder.
        If System.IO.Directory.Exists(filePath) Then
            MsgBox("Attenzione : C'è già una cartella con l'azienda selezionata " & Chr(39) & "Non procedo", MsgBoxStyle.Information, "QuickStudio NET")
            Return -1
        End If

        '*
        '* Creazione cartella Anno
        '*
        Cdirpat_poraz = Cdirdat_poraz & StringTable.GetString2(424534)

        ' Drops the suffix's last character to get the parent folder, which must exist before the
        ' year subfolder can be created with MkDir below.
        Cdirpat_poraz = Mid(Cdirpat_poraz, 1, Len(Cdirpat_poraz) - 1)
        If Not System.IO.Directory.Exists(Cdirpat_poraz) Then
            MkDir(Cdirpat_poraz)
        End If
        Cdirpat_poraz = Cdirdat_poraz & StringTable.GetString2(424534) & yearCode
        If Not System.IO.Directory.Exists(Cdirpat_poraz) Then
            MkDir(Cdirpat_poraz)
        End If

        ' On failure, open tables are closed with sx_CloseAll before returning -1.
        If FileDeployer.DeployProfileFiles(tutt, Cdodeno_cliente, currentNote, yearCode, StringTable.GetString2(16802), Cdirdat_poraz) = -1 Then
            sx_CloseAll()
            Return -1
        End If

        ' The current AppState values are saved here and restored after the new year is prepared.
        ' Until then, rll_setfile, table regeneration and the batch run all work against the new
        ' year code and the company-derived SpacerTwenty.
        Dim prevNote, prevFile, supet_path As String
        supet_path = AppState.SpacerTwenty
        prevNote = AppState.ClientNote
        prevFile = AppState.CurrentFile
        AppState.ClientNote = yearCode
        AppState.ArchiveKey = AppState.ClientNote
        AppState.SpacerTwenty = Trim(Cdodeno_cliente) & StringTable.GetString2(425228)
        FileSetup.rll_setfile()
        AppState.StatusCode = StringTable.GetString2(1580)
        LicenseVerifier.RunProcess("", False, False, False)
        DatabaseMaintenance.RegenerateIndexedTables()
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

        '*
        '* AZZERA ARCHIVIO TABELLA
        '*
        sx_Go(1)
        ' Writes the first record: uppercase company code and description, a zeroed numeric field,
        ' and the current date-time text.
        sx_Replace(StringTable.GetString2(79034), 1024, ByteConverter.ToDefaultBytes(UCase(Cdodeno_cliente)))
        sx_Replace(StringTable.GetString2(79050), 1024, ByteConverter.ToDefaultBytes(UCase(description)))
        sx_PutDouble(StringTable.GetString2(425352), 0)
        sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        Dim db1 As String
        Dim db2 As String
        ' Keeps the first six characters and decrements the four-character number that follows:
        ' "ABCDEF1998" becomes "ABCDEF1997".
        db1 = Mid(AppState.CurrencyCode, 1, 6) & (Val(Mid(AppState.CurrencyCode, 7, 4)) - 1).ToString()
        db2 = Mid(AppState.CurrencySymbol, 1, 6) & (Val(Mid(AppState.CurrencySymbol, 7, 4)) - 1).ToString()
        sx_Replace(StringTable.GetString2(425362), 1024, ByteConverter.ToDefaultBytes(db1))
        sx_Replace(StringTable.GetString2(425384), 1024, ByteConverter.ToDefaultBytes(db2))
        sx_Close()

        '*
        '* AGGIUNGE ANNO PRECEDENTE
        '*
        Dim Cannoprec As String
        ' For date text shaped like "15/03/1998", characters 9-10 are "98" and characters 7-10 are
        ' "1998". When the current code matches that year, the full four digits are used;
        ' otherwise "19" is prefixed to the code.
        If currentNote = Mid(AppState.CurrentDateTimeText, 9, 2) Then	'quando siamo all'anno terminale prendiamo
            'esercizio precedente da quello attuale
            Cannoprec = Mid(AppState.CurrentDateTimeText, 7, 4)
        Else
            Cannoprec = "19" & currentNote
        End If

        ' Reopens the table through the amount-column variant. Four amounts are zeroed, the
        ' currency symbol is copied, and two fields are blanked; those two are filled in after
        ' AppState is restored.
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(630144), 0)
        sx_PutDouble(StringTable.GetString2(630160), 0)
        sx_PutDouble(StringTable.GetString2(630178), 0)
        sx_PutDouble(StringTable.GetString2(630196), 0)
        sx_Replace(StringTable.GetString2(630216), 1024, ByteConverter.ToDefaultBytes(AppState.CurrencySymbol))
        sx_Replace(StringTable.GetString2(264736), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(264750), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(129682), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129660), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))

        Dim qi As Integer
        Dim campi As String
        ' Sets eight fields, ELIDFILP1 to ELIDFILP4 and ELIDFILPA1 to ELIDFILPA4, to the same
        ' string-table value.
        For qi = 1 To 4
            campi = "ELIDFILP" & Trim$(qi)
            sx_Replace(campi, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            campi = "ELIDFILPA" & Trim$(qi)
            sx_Replace(campi, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        Next qi
        sx_Close()

        trovato = 0

        ' Paths are re-initialized before the saved values are put back. rll_setfile runs again
        ' only if a current file name was in effect.
        Bootstrapper.InitializePaths()
        AppState.SpacerTwenty = supet_path
        AppState.ClientNote = prevNote
        AppState.ArchiveKey = AppState.ClientNote
        AppState.CurrentFile = prevFile
        If Len(Trim(AppState.CurrentFile)) > 0 Then
            FileSetup.rll_setfile()
        End If
        ' With the previous state active again, this table receives the restored SpacerTwenty and
        ' the year before ClientNote: a ClientNote of "98" writes "1997".
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_Replace(StringTable.GetString2(264736), 1024, ByteConverter.ToDefaultBytes(AppState.SpacerTwenty))
        sx_Replace(StringTable.GetString2(264750), 1024, ByteConverter.ToDefaultBytes("19" & (Val(AppState.ClientNote) - 1).ToString("00")))
        sx_Close()

        Salvateuro = 0
        Me.Show()
        MsgBox("Creazione ANNO  " & txtAnno.Text & " eseguita con successo.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickStudio NET")
        Exit Function

errore:
        Me.Show()
        MsgBox(Chr(13) & Chr(13) & Err.Description, MsgBoxStyle.OkOnly, "Errore! - QSNET")
        Return -1
    End Function

    Private Sub txtAnno_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnno.Validating
        '*** U1807 ****
        txtAnno.Text = Val(txtAnno.Text).ToString()
        If Val(txtAnno.Text) = 0 Then
            txtAnno.Text = defaultYear
        End If
    End Sub

    Private Sub AnnotationForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim ooo As String
        Dim annolett As String = Mid(txtAnno.Text, 3, 2)
        ' Builds the same year-table path Salvateuro checks, using characters 3 and 4 of the
        ' proposed year.
        ooo = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & annolett & ".dbf"
        If System.IO.File.Exists(ooo) Then 'controlla esistenza tabella anno
            '*** U1807 ****
            MsgBox("Attenzione!! " & Chr(13) & Chr(13) & "Visualizzazione Inesistente: " & txtAnno.Text & StringTable.GetString2(61626), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "QuickStudio NET")
            ' Leaves through the cancel path, so the form closes and, in MDI, the home view is
            ' shown.
            cmdAnnulla_Click(Nothing, Nothing)
        Else
            Exit Sub
        End If
    End Sub
End Class
End Namespace
