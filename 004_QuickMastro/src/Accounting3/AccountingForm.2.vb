' Code for an accounts grid form (FlexConti) that prints the checked rows, exports the grid to
' Excel, opens the document behind the selected row, sizes itself to the screen and switches
' between a full and a simplified column set. Printing temporarily hides unchecked rows and column
' 0, then unhides them, so the grid's hidden flags are shared state that each print run must
' restore. On activation the grid is rebuilt and, when the account text is non-numeric, sorted on
' column 1 to select the matching row.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Accounting3
Partial Friend Class AccountingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses, such as the one on OnSimplifiedTabChanged for
    ''' chkTabSemplificata, can bind to these controls.
    ''' </summary>
    Public WithEvents cmdPDF As System.Windows.Forms.Button
    Public WithEvents btnRipresaScad As System.Windows.Forms.Button
    Public WithEvents chkTabSemplificata As System.Windows.Forms.CheckBox
    Public WithEvents chkMostraNC As System.Windows.Forms.CheckBox
    Public WithEvents txtSelezioneClick As mrTextbox.mrTextbox
    Public WithEvents cmdSendEmail As System.Windows.Forms.Button

    Private _isLoaded As Boolean = False

    Private Sub PrintFilteredGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click

        ' Printing runs only when the license check allows the print field; otherwise the click
        ' does nothing.
        If Activation.LicenseChecks.IsFieldEditable(ru_StampeLavoroFatture, False) = True Then
            Dim oFinEsercizio, oiniesercizio, oCodAzienda, oRagSoc, oindirizzoLEG, ocap, ocitta, oprovincia, oNomeUtente As String
            Dim cont As Integer = 0
            Dim r As Integer

            ' Hide every row whose column 0 is not checked ("-1"), so only selected rows print, and count
            ' the selected rows kept.
            For r = 0 To FlexConti.RowCount - 1
                If FlexConti.TextMatrix(r, 0) <> ChkFDest Then
                    FlexConti.RowHidden(r) = True
                Else
                    cont += 1
                End If
            Next

            ' With no checked row every row is now hidden, so they are all shown again before
            ' warning and leaving, or the grid would stay empty.
            If cont = 0 Then
                For r = 0 To FlexConti.RowCount - 1
                    FlexConti.RowHidden(r) = False
                Next
                MsgBox(cKO_DOC(753), MsgBoxStyle.Exclamation, tit0(0))
                Exit Sub
            End If

            Data.BatchRunner.RunUnorderedBatch("", True)

            ' Record 1 supplies the user, address, company and fiscal-year fields; record 2
            ' supplies only the second name for the header, and the source is closed once both are
            ' read.
            Apollo.ApolloAPI.sx_Go(1)
            oNomeUtente = Apollo.ApolloAPI.sx_GetString("NOMEUTENTE").Trim
            ocap = Apollo.ApolloAPI.sx_GetString("CODCAP").Trim
            oindirizzoLEG = Apollo.ApolloAPI.sx_GetString("INDIRIZZO").Trim
            ocitta = Apollo.ApolloAPI.sx_GetString("CITTA").Trim
            oprovincia = Apollo.ApolloAPI.sx_GetString("CODPROVINCIA").Trim
            oCodAzienda = Apollo.ApolloAPI.sx_GetString("CODDITTA").Trim
            oRagSoc = Apollo.ApolloAPI.sx_GetString("RAGIONESOCIALE").Trim
            oiniesercizio = Apollo.ApolloAPI.sx_GetString("INIZIOESERCIZIO").Trim
            oFinEsercizio = Apollo.ApolloAPI.sx_GetString("FINESERCIZIO").Trim

            Apollo.ApolloAPI.sx_Go(2)
            Dim oTitolare As Object = Apollo.ApolloAPI.sx_GetString("NOMEUTENTE").Trim
            Apollo.ApolloAPI.sx_Close()

            Dim oindirizzoCOMPLETO As String = "Resp.te fiscale: " & oindirizzoLEG & " - " & ocap & "  " & ocitta & " " & oprovincia & " " & oCodAzienda

            Dim OttimizzaPerPDF As Boolean = True
            Dim IntestazioneOgniPagina As Integer = 0

            Dim headerLeft As String

            ' For example, names "A" and "B" give a left header of "A B".
            headerLeft = Trim(oNomeUtente) + " " + CStr(oTitolare)

            Dim headerMiddle As String = ""
            Dim footerMiddle As String = ""
            Dim footerLeft As String = ""
            Dim footerRight As String = ""

            footerLeft = Trim(ocitta) & " " & oprovincia
            headerMiddle = tit0(702)

            Dim newClass As ClassPrintGriglia = Nothing
            ' Column 0 holds the selection marks and is hidden so it does not print; it is shown
            ' again after Print.
            FlexConti.ColHidden(0) = True

            footerMiddle = " Dal: " & oiniesercizio & " al " & oFinEsercizio & "  "

            ' The grid is passed with PDF optimisation on and 0 for the per-page heading setting;
            ' headers and footers are set on the object afterwards, before Print.
            newClass = New ClassPrintGriglia(FlexConti, OttimizzaPerPDF, Nothing, IntestazioneOgniPagina, "")

            newClass.pubHeaderLeft = headerLeft
            newClass.pubHeaderMiddle = headerMiddle

            newClass.pubFooterMiddle = footerMiddle
            newClass.pubFooterLeft = footerLeft
            newClass.pubFooterRight = footerRight

            newClass.Print(True)
            ' Column and row visibility are restored in this order after printing so the grid
            ' looks as it did before the click.
            FlexConti.ColHidden(0) = False
            For r = 0 To FlexConti.RowCount - 1
                FlexConti.RowHidden(r) = False
            Next
        End If

    End Sub
    Private Sub ChooseAndLoadFile(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdXLS.Click

        Dim OD As New SaveFileDialog
        ' The name appends characters 1-2, 4-5 and 7-10 of the current date-time text, so text
        ' "12/34/5678" gives "...Conti & Cassa12345678".
        OD.FileName = SessionState.AppState.DefaultFileName & "Conti & Cassa" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        OD.Filter = "file Excel (*.xlsx)|*.xlsx"
        OD.Title = tit0(1457)
        On Error Resume Next
        Dim scelto As DialogResult = OD.ShowDialog()
        If scelto = DialogResult.OK And OD.FileName.Trim <> "" Then

            If CsvSupport.ExcelExport.ExportGridToFile(OD.FileName, Me.FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                ' After a successful export, the user is asked whether to open the file, with No
                ' as the default button.
                If MsgBox(cKO_DOC(1848), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, tit0(0)) = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(OD.FileName, "")
                End If
            End If
        End If
    End Sub
#Region "event Ctor"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Runs after InitializeComponent because the theming and status-bar styling act on
        ' controls that must already exist.
        Call ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        Call AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

    End Sub
#End Region

#Region "..."

    Private _highlightColor As Color = Color.FromArgb(240, 200, 200)
#End Region

    Private _lastResumeCode As String = ""

    Private Sub OpenSelectedRow()
        If FlexConti.CurrentCell Is Nothing Then Exit Sub
        If FlexConti.CurrentCell.RowIndex < 0 Then Exit Sub

        Dim Numero As String
        Dim NumDoc As String
        With FlexConti
            Numero = .TextMatrix(.CurrentCell.RowIndex, 12)
            NumDoc = .TextMatrix(.CurrentCell.RowIndex, 15) 'COLONNA NascostaRiferimento=Numero
        End With
        ' Val turns non-numeric text into 0, so a blank hidden reference matches a blank
        ' ClientNote; any other mismatch shows a message and opens nothing.
        If Val(NumDoc) <> Val(SessionState.AppState.ClientNote) Then
            MsgBox(cKO_DOC(685), MsgBoxStyle.Information, "")
            Exit Sub
        End If
        ' Column 12 must hold a positive number for a document to open.
        If Val(Numero) > 0 Then DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(Numero)
    End Sub

    Private Sub ResizeToScreen()

        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        ' Height is the screen height minus 60 and width is capped, so a 1920-wide screen gives a
        ' 1600-wide form.
        If Me.Width > 1600 Then Me.Width = 1600
        Dim formRect As Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        ' The grid fills the space between 10 pixels below frameTop and the top of FrameBottom.
        FlexConti.Height = FrameBottom.Top - (Me.frameTop.Top + Me.frameTop.Height + 10)

    End Sub

    Private Sub OnSimplifiedTabChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTabSemplificata.CheckedChanged
        ' Changes made while the form is not visible are ignored, so column layout is applied only
        ' once the form is shown.
        If Not Visible Then Exit Sub
        Call ApplySimplifiedColumns()

    End Sub

    Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles MyBase.Activated

        ' Runs on every activation, so the grid is rebuilt each time the form regains focus.
        Call InitializeFlexGrid()
        If Me.FlexConti.RowCount = 0 Then Exit Sub
        Dim idx1 As Integer
        Dim n As String = Trim(Me.AccountText)
        ' Only text whose numeric value is 0 triggers the search: "ABC" and "0" search column 1,
        ' "123" does not.
        If Val(n) = 0 And n <> "" Then
            With FlexConti
                ' The grid is hidden during the ascending sort on column 1 and shown again before
                ' FindRow searches that column.
                .Visible = False
                .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
                idx1 = .FindRow(n, -1, 1, False, False)
            End With
            ' A negative index means no match, and the current cell is left unchanged.
            If idx1 >= 0 Then FlexConti.CurrentCell = FlexConti(0, idx1)
        End If

    End Sub

    Private Sub ApplySimplifiedColumns()
        With FlexConti
            ' The same eight columns are hidden when the box is checked and shown when it is
            ' cleared, so both branches must list identical indices.
            If chkTabSemplificata.Checked = True Then

                .ColHidden(6) = True
                .ColHidden(7) = True
                .ColHidden(8) = True
                .ColHidden(12) = True
                .ColHidden(14) = True
                .ColHidden(17) = True
                .ColHidden(18) = True
                .ColHidden(24) = True

            Else
                .ColHidden(6) = False
                .ColHidden(7) = False
                .ColHidden(8) = False
                .ColHidden(12) = False
                .ColHidden(14) = False
                .ColHidden(17) = False
                .ColHidden(18) = False
                .ColHidden(24) = False

            End If
        End With

    End Sub

End Class
End Namespace
