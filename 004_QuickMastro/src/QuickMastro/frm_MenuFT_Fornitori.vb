Namespace QuickMastro
    ''' <summary>
    ''' Sub-menu page of the suppliers archive (main menu, Archivio fornitori), shown in the main window by
    ''' ImpostaActiveForm. Each button runs the old launcher's (Accounting2.MainForm) own routine of the entry of the same name:
    ''' the suppliers' due dates and the import of the (suppliers') e-invoices.
    ''' </summary>
    Public Class frm_MenuFT_Fornitori
        Inherits System.Windows.Forms.Form

        Friend WithEvents cmdScadeForni As CButtonLib.CButton = frm_MenuRicercheScade.MenuButton("Scadenzario Fornitori", 16, 20)
        Friend WithEvents cmdImportFEXML As CButtonLib.CButton = frm_MenuRicercheScade.MenuButton("Registrazione di check list", 192, 20)

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.Controls.Add(frm_MenuRicercheScade.MenuGroup(cmdScadeForni, cmdImportFEXML))
        End Sub

        Private Sub OpenSupplierSchedule(sender As Object, e As MouseEventArgs) Handles cmdScadeForni.ClickButtonArea
            Global.Accounting2.MainForm.RunSupplierSchedule(Me)
        End Sub

        Private Sub OpenInvoiceImport(sender As Object, e As MouseEventArgs) Handles cmdImportFEXML.ClickButtonArea
            Global.Accounting2.MainForm.RunFteImport(Me, True)
        End Sub
    End Class
End Namespace
