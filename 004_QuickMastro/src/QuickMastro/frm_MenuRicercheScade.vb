Namespace QuickMastro
    ''' <summary>
    ''' Sub-menu page of the searches of movements and due dates (main menu, Ricerche Movimenti / Scadenze), shown in the main window by
    ''' ImpostaActiveForm. Each button runs the old launcher's (Accounting2.MainForm) own routine of the entry of the same name.
    ''' </summary>
    Public Class frm_MenuRicercheScade
        Inherits System.Windows.Forms.Form

        Friend WithEvents cmdMastrini As CButtonLib.CButton = MenuButton("Mastrini e Sottoconto", 16, 20)
        Friend WithEvents btnModCanReg As CButtonLib.CButton = MenuButton("Modifica/Cancella Registrazioni", 192, 20)
        Friend WithEvents cmdScadClienti As CButtonLib.CButton = MenuButton("Scadenzario Clienti", 16, 80)
        Friend WithEvents cmdScadeForni As CButtonLib.CButton = MenuButton("Scadenzario Fornitori", 192, 80)

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.Controls.Add(MenuGroup(cmdMastrini, btnModCanReg, cmdScadClienti, cmdScadeForni))
        End Sub

        ''' <summary>A page button drawn as the VAT page's (frm_MenuIVA).</summary>
        Friend Shared Function MenuButton(text As String, x As Integer, y As Integer) As CButtonLib.CButton
            MenuButton = New CButtonLib.CButton With {.Text = text, .Location = New Point(x, y), .Size = New Size(166, 50), .BorderColor = Color.Silver,
                .ColorFillSolid = Color.FromArgb(40, 68, 104), .FillType = CButtonLib.CButton.eFillType.Solid, .TextAlign = ContentAlignment.MiddleLeft}
            MenuButton.Corners.All = 3
        End Function

        ''' <summary>The group box holding a page's buttons, drawn as the VAT page's.</summary>
        Friend Shared Function MenuGroup(ParamArray buttons As Control()) As GroupBox
            MenuGroup = New GroupBox With {.BackColor = Color.FromArgb(232, 232, 232), .FlatStyle = FlatStyle.Flat, .Location = New Point(21, 12), .Size = New Size(374, 142)}
            MenuGroup.Controls.AddRange(buttons)
        End Function

        Private Sub OpenLedgerSearch(sender As Object, e As MouseEventArgs) Handles cmdMastrini.ClickButtonArea
            Global.Accounting2.MainForm.ShowLedgerSearch()
        End Sub

        Private Sub OpenRegistrationsNavigator(sender As Object, e As MouseEventArgs) Handles btnModCanReg.ClickButtonArea
            Global.Accounting2.MainForm.RunStartupChecks(Me)
        End Sub

        Private Sub OpenCustomerSchedule(sender As Object, e As MouseEventArgs) Handles cmdScadClienti.ClickButtonArea
            Global.Accounting2.MainForm.RunCustomerSchedule(Me)
        End Sub

        Private Sub OpenSupplierSchedule(sender As Object, e As MouseEventArgs) Handles cmdScadeForni.ClickButtonArea
            Global.Accounting2.MainForm.RunSupplierSchedule(Me)
        End Sub
    End Class
End Namespace
