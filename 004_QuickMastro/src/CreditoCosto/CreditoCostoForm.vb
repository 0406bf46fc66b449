' Lets the user view and adjust two amounts, NPO and NPOOK, stored in one record of the table that
' BatchRunner opens. Load reads both amounts into the text boxes, and OK writes the edited values
' back and commits. Each handler reopens the table and closes it again, so no cursor stays open
' between events. NPOOK is shown and saved only when AppState.IsConnected or AppState.IsSecureMode
' is set.
Imports ControlTheming
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace CreditoCosto
Partial Friend Class CreditoCostoForm

    Public IsCreditoEnabled As Boolean = False

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Load closed the table, so it is reopened here before any write.
        BatchRunner.OpenReportCodeColumnTable("OK", True)

        ' The record is chosen by comparing RecordKey with a string-table entry: record 1 on a
        ' match, record 3 otherwise.
        Dim chiave As String = AppState.RecordKey
        If chiave = StringTable.GetString2(16796) Then
            Apollo.ApolloAPI.sx_Go(1)
        Else
            Apollo.ApolloAPI.sx_Go(3)
        End If
        Apollo.ApolloAPI.sx_PutDouble("NPO", CDbl(StringTable.GetString2(1580)))
        If AppState.IsConnected Or AppState.IsSecureMode Then Apollo.ApolloAPI.sx_PutDouble("NPOOK", CDbl(StringTable.GetString2(1580)))

        ' The same record is selected again and both fields are overwritten with the form values,
        ' so only these values reach the single commit.
        If AppState.RecordKey = StringTable.GetString2(16796) Then
            Apollo.ApolloAPI.sx_Go(1)
        Else
            Apollo.ApolloAPI.sx_Go(3)
        End If
        ' The decoded text goes through Val and is rounded to two decimals, so a decoded 1234.567
        ' is stored as 1234.57.
        Apollo.ApolloAPI.sx_PutDouble("NPO", Math.Round(Val(AmountFormatter.DecodeAmountText(mskImporto.Text)), 2))
        If AppState.IsConnected Or AppState.IsSecureMode Then Apollo.ApolloAPI.sx_PutDouble("NPOOK", Math.Round(Val(AmountFormatter.DecodeAmountText(txtCreditoDiCosto.Text)), 2))
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()

        MsgBoxOverrides.MsgBox("Regolazione costi eseguita con successo!", MsgBoxStyle.Information, StringTable.GetString2(1720))
        Me.Close()

    End Sub

    Private Sub CreditoCostoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        BatchRunner.OpenReportCodeColumnTable("", True)

        Dim l_CRO As Double
        Dim l_PREZZO As Double
        Dim nCRO As String

        If AppState.RecordKey = StringTable.GetString2(16796) Then
            Apollo.ApolloAPI.sx_Go(1)
        Else
            Apollo.ApolloAPI.sx_Go(3)
        End If
        l_PREZZO = Apollo.ApolloAPI.sx_GetDouble("NPO")
        l_CRO = Apollo.ApolloAPI.sx_GetDouble("NPOOK")
        Apollo.ApolloAPI.sx_Close()

        mskImporto.Text = AmountFormatter.FormatDecimal(CDec(l_PREZZO), 2)

        ' Takes four characters from position 7 of the footer text and subtracts one, so "1000"
        ' gives 999; a non-numeric slice gives -1.
        nCRO = (Val(Mid(AppState.DisplayFooterText, 7, 4)) - 1).ToString(StringTable.GetString2(486))
        LabelCredito.Text = "CREDITO DI COSTO ALLA DATA DEL " & nCRO & " (Valorizzazione a ULTIMO COSTO)"

        If AppState.IsConnected Or AppState.IsSecureMode Then
            FrameMargine.Visible = True
            txtCreditoDiCosto.Text = AmountFormatter.FormatDecimal(CDec(l_CRO), 2)
        End If

    End Sub

    Private Sub CreditoCostoForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If IsCreditoEnabled = True Then
            AppUtilities.PositionForm(Me, AppState.FormWidth, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor

            ' Controls switch to white text only when the header colour is dark by the threshold
            ' of 175.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If

        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If

    End Sub

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click

        ' The help window opens modally, so the form waits until it is closed.
        Dim f3 = New frm_HELP()
        f3.SetInfo("frm_ANAGRAFICA_Vocicosto_ALTERNATIVO")
        f3.ShowDialog()
    End Sub


End Class
End Namespace
