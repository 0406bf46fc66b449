' Declares the home page's controls and its Dispose for the partial class frm_MenuHome. The fields
' are WithEvents so that the Handles clauses in the other frm_MenuHome files bind to them: the
' backup, restore, company list, fiscal data and e-mail buttons, and the agenda's filter, add and
' active-events controls. Dispose releases the component container and then the form.
Namespace QuickMastro
Partial Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents FrameDatiAzienda As System.Windows.Forms.GroupBox
    Friend WithEvents chkLargeMastri As System.Windows.Forms.CheckBox
    Friend WithEvents chkLargeNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkSolare As System.Windows.Forms.CheckBox
    Friend WithEvents chkChiusura As System.Windows.Forms.CheckBox
    Friend WithEvents chkApertura As System.Windows.Forms.CheckBox
    Friend WithEvents labelPERIODO As System.Windows.Forms.Label
    Friend WithEvents labelAnnoArchivi As System.Windows.Forms.Label
    Friend WithEvents labelAzienda As System.Windows.Forms.Label
    Friend WithEvents lblANNOCONTABILE As System.Windows.Forms.Label
    Friend WithEvents FrameLicenza As System.Windows.Forms.GroupBox
    Friend WithEvents labelSITO As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Opens VatOptionsForm as a modal dialog (OpenFiscalData).
    ''' </summary>
    Friend WithEvents btnParametriConta As CButtonLib.CButton
    Friend WithEvents btnConfigura As CButtonLib.CButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRipristinoArchivi As CButtonLib.CButton
    Friend WithEvents btnBackup As CButtonLib.CButton
    ''' <summary>
    ''' Opens Associations.MainForm; when its IsReady is False, the main menu restarts and returns
    ''' home.
    ''' </summary>
    Friend WithEvents btnListaAziende As CButtonLib.CButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnInvioEmails As CButtonLib.CButton
    Friend WithEvents GB_AGENDA As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Reloads the agenda grid, as do the load event and the filter check boxes.
    ''' </summary>
    Friend WithEvents cmdFiltro_Agenda As CButtonLib.CButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkEventiAttivi As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Opens frmAddAgenda in add mode, then reloads the grid.
    ''' </summary>
    Friend WithEvents cmdAdd_Agenda As CButtonLib.CButton
    Friend WithEvents cmdDelete_Agenda As CButtonLib.CButton

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose, not from the finalizer path.
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            ' Runs even if disposing the components throws, so the form itself is always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
