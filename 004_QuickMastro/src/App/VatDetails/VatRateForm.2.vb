' Runs the VAT rate form's setup, deletion and save-confirm steps against records reached through
' ApolloAPI and shown in the FlexConti grid. The constructor resets state flags, builds the
' controls and loads captions from StringTable. Deleting passes three gates: a user confirmation,
' a check that the code is not one of several protected codes, and a usage count in the invoice
' file. Only then does it blank the rate record, commit, close all tables and rebuild the grid.
' Saving re-enables the list-side buttons only after ValidateVatRate accepts the entry.
Imports Apollo
Imports ApolloFormatting
Imports Connections
Imports ControlTheming
Imports Data
Imports Resources2
Imports SessionState

Namespace App.VatDetails
Partial Friend Class VatRateForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' WithEvents declarations let event handlers bind to these controls through Handles clauses.
	''' </summary>
	Public WithEvents cmb_NaturaCodIVA As System.Windows.Forms.ComboBox
	Public WithEvents LabelNatura As System.Windows.Forms.Label
	Public WithEvents chkRegAgViaggio As System.Windows.Forms.CheckBox
	Public WithEvents chkCESSINTRA As System.Windows.Forms.CheckBox
	Public WithEvents chkNOESPOSTA As System.Windows.Forms.CheckBox
	Public WithEvents chkPlafond As System.Windows.Forms.CheckBox
	Public WithEvents chkRivalsa As System.Windows.Forms.CheckBox
	Public WithEvents chkRevCharge As System.Windows.Forms.CheckBox
	Public WithEvents chkContributi As System.Windows.Forms.CheckBox
	Public WithEvents chkRitenuta As System.Windows.Forms.CheckBox
	Public WithEvents VatCommunicationCd1Check As System.Windows.Forms.CheckBox
	Public WithEvents VatCommunicationCheck As System.Windows.Forms.CheckBox
	Public WithEvents OptionArt74_Misti As System.Windows.Forms.RadioButton
	Public WithEvents OptionArt74_FUE As System.Windows.Forms.RadioButton
	Public WithEvents OptionArt74_UE As System.Windows.Forms.RadioButton
	Public WithEvents lblOrdinAgric As System.Windows.Forms.Label
    Public WithEvents labelAliqCompAgri As System.Windows.Forms.Label
    Public WithEvents HelpCommandButton As System.Windows.Forms.Button
    Public WithEvents chkShowDettaglio As System.Windows.Forms.CheckBox
    Public Sub New()
        MyBase.New()

        ' State flags and the selected nature code start from known values before
        ' InitializeComponent runs.
        ShowActiveOnly = False
        AddCollectedItems = False
        ExitRequested = False
        SkipMatchedItems = False
        SkipUnmatchedItems = False
        SelectedNatureCode = ""
        _flagSeven = False
        _flagNine = False

        Call InitializeComponent()

        ' Colouring runs right after InitializeComponent, while every control exists, and before
        ' the captions below are assigned.
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        ' Captions are looked up by numeric StringTable id instead of being written into the code.
        Text = StringTable.GetString(1113642)

        cmdAdd.Text = StringTable.GetString(42082)
        cmdModify.Text = StringTable.GetString(42018)
        cmdDelete.Text = StringTable.GetString(32246)

        lblAliq.Text = StringTable.GetString(11346)
        lblDesk.Text = StringTable.GetString(7384)
        lblFullDesk.Text = StringTable.GetString(1113534)

        _StatusBar2_Panel1.Text = StringTable.GetString(63476)

        CurrentFilter = ""

        SkipMatchedItems = False
        AddCollectedItems = False
        ExitRequested = False

    End Sub
    Private Sub OnDeleteClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click

        ' _flagNine is cleared on every delete click, even when the user then cancels.
        _flagNine = False
        Dim bKEY_CodIVA_FORZATO As String

        ' DefaultButton2 makes Cancel the default button, so pressing Enter does not confirm the
        ' deletion.
        If (QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString(197948), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(43366)) = MsgBoxResult.Ok) Then

            ' Column 0 of the current grid row holds the VAT code checked and deleted below.
            bKEY_CodIVA_FORZATO = FlexConti.TextMatrix(FlexConti.CurrentCell.RowIndex, 0)
            If (bKEY_CodIVA_FORZATO = StringTable.GetString(1113670) Or bKEY_CodIVA_FORZATO = StringTable.GetString(1113684) Or bKEY_CodIVA_FORZATO = StringTable.GetString(1113700) Or bKEY_CodIVA_FORZATO = StringTable.GetString(1113716)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString(1113732), MsgBoxStyle.Information, StringTable.GetString(1720))
                Exit Sub
            End If

            ' The record count is read while the invoice file is open, and the file is closed
            ' before the usage scan.
            Call BatchRunner.Open_Fatture("", True)

            Dim bKEY_Record_Count As Long = ApolloAPI.sx_RecCount()
            ApolloAPI.sx_Close()

            ' The per-code usage scan runs only when the invoice file holds at least one record.
            ' With zero records the code is not checked for use.
            If (bKEY_Record_Count > 0) Then

                ' A nonzero count blocks deletion. Str adds a leading space for positive numbers,
                ' so 3 appears as " 3" between the message parts.
                Dim nElemento As Long = CountMatchingRecords(bKEY_CodIVA_FORZATO)

                If (nElemento > 0) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString(1113822) & bKEY_CodIVA_FORZATO & StringTable.GetString(1113968) & Str(nElemento) & StringTable.GetString(1114014), MsgBoxStyle.Critical, StringTable.GetString(1720))
                    Exit Sub
                End If

            End If

            Dim bREG_CESSIONE As String
            ' Appending five spaces and taking the first five characters gives exactly five
            ' characters. For example, "22" becomes "22   " and "ABCDEFG" becomes "ABCDE", so
            ' short codes can match five-character values.
            bREG_CESSIONE = Mid(bKEY_CodIVA_FORZATO & Space(5), 1, 5)

            If (bREG_CESSIONE = StringTable.GetString(395838) Or bREG_CESSIONE = StringTable.GetString(395852) Or bREG_CESSIONE = StringTable.GetString(506378)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString(1113732), MsgBoxStyle.Information, StringTable.GetString(1720))
                Exit Sub
            End If

            ' Column 3 holds the record number. Val reads leading digits only, so "12abc" gives 12
            ' and non-numeric text gives 0. CShort throws for values above 32767.
            _codeNumber = CShort(Val(FlexConti.TextMatrix(FlexConti.CurrentCell.RowIndex, 3)))
            Call BatchRunner.OpenReportDateColumnTable(StringTable.GetString(70), True)

            ' Indexes are closed before sx_Go, so the move goes to the number taken from column 3.
            ApolloAPI.sx_CloseIndexes()
            ApolloAPI.sx_Go(_codeNumber)
            ' The record is emptied field by field, with 17 fields set to empty bytes. No delete
            ' call is made, so the record position stays in the table.
            ApolloAPI.sx_Replace(StringTable.GetString(135564), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(135572), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(135772), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(30632), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(88096), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(135780), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(135802), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385282), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(30584), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(30608), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(30402), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385306), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385328), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385342), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385362), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(659988), 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace(StringTable.GetString(385400), 1024, ByteConverter.ToDefaultBytes(""))
            ' Changes are committed before sx_CloseAll, so the blanked fields are written before
            ' the tables close.
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_CloseAll()
            Call LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)

            ' Emptying the grid drops the old rows, so LoadGridRows does not append to stale data.
            FlexConti.RowCount = 0
            Call LoadGridRows()

        End If

    End Sub
    ''' <summary>
    ''' On Save, the list panel and buttons return only if ValidateVatRate succeeds. Otherwise the
    ''' details panel stays visible for correction.
    ''' </summary>
    Private Sub RestoreControlStates(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        If ValidateVatRate() Then
            frmIva.Enabled = True
            frmDetails.Visible = False
            cmdAdd.Enabled = True
            cmdModify.Enabled = True
            cmdExit.Enabled = True
            cmdSel.Enabled = True
            cmdDelete.Enabled = True
        End If

    End Sub

End Class
End Namespace
