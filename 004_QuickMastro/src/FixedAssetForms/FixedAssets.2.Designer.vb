Namespace FixedAssetForms

    Partial Class FixedAssets
        Inherits System.Windows.Forms.Form

        Public WithEvents cmdSeek As System.Windows.Forms.Button
        Public WithEvents cmdHelp As System.Windows.Forms.Button
        Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
        Public WithEvents cmdSeekVendite As System.Windows.Forms.Button
        Public WithEvents cmdRipresaSaldi As System.Windows.Forms.Button
        Public WithEvents cmdRipresaCespiti As System.Windows.Forms.Button
        Public WithEvents LabelReset As System.Windows.Forms.Label
        Public WithEvents _ssTabTools_TabPage0 As System.Windows.Forms.TabPage
        Public WithEvents cmdNewCespite As System.Windows.Forms.Button
        Public WithEvents cmdDelete As System.Windows.Forms.Button
        Public WithEvents cmdDismette As System.Windows.Forms.Button
        Public WithEvents _ssTabTools_TabPage1 As System.Windows.Forms.TabPage
        Public WithEvents chkAdmin As System.Windows.Forms.CheckBox
        Public WithEvents cmdInsert As System.Windows.Forms.Button
        Public WithEvents cmdRemove As System.Windows.Forms.Button
        Public WithEvents cmdAppendeRiga As System.Windows.Forms.Button
        Public WithEvents _ssTabTools_TabPage2 As System.Windows.Forms.TabPage
        Public WithEvents cmdCancellaVuote As System.Windows.Forms.Button
        Public WithEvents cmdClearAnno As System.Windows.Forms.Button
        Public WithEvents cmdAzzera As System.Windows.Forms.Button
        Public WithEvents _ssTabTools_TabPage3 As System.Windows.Forms.TabPage
        Public WithEvents cmdStoricoStampa As System.Windows.Forms.Button
        Public WithEvents cmdPrint As System.Windows.Forms.Button
        Public WithEvents cmdVideoLista As System.Windows.Forms.Button
        Public WithEvents cmdVideoLibro As System.Windows.Forms.Button
        Public WithEvents cmdListaConti As System.Windows.Forms.Button
        Public WithEvents Label1 As System.Windows.Forms.Label
        Public WithEvents _ssTabTools_TabPage4 As System.Windows.Forms.TabPage
        Public WithEvents ssTabTools As System.Windows.Forms.TabControl
        Public WithEvents frameBottom As System.Windows.Forms.GroupBox
        Public WithEvents cmdDettaglioCespite As System.Windows.Forms.Button
        Public WithEvents cmbCespiti As System.Windows.Forms.ComboBox
        Public WithEvents cmbAnno As System.Windows.Forms.ComboBox
        Public WithEvents Label2 As System.Windows.Forms.Label
        Public WithEvents Label6 As System.Windows.Forms.Label
        Public WithEvents Label7 As System.Windows.Forms.Label
        Public WithEvents frameTop As System.Windows.Forms.GroupBox
    End Class

End Namespace
