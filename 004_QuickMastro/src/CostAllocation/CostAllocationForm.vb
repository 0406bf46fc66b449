' Declares the form's grids, check boxes, labels and buttons as WithEvents fields, so that
' handlers with Handles clauses in the partial class can bind to them; the UC_DataGridView grid
' type comes from the imported UC_FLEXGRID namespace.
Imports UC_FLEXGRID

Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits Form

    ''' <summary>
    ''' The grids, buttons and check boxes are Public while the tab pages are Friend, so code
    ''' outside this assembly can reach them directly.
    ''' </summary>
    Public WithEvents flexBilancioCentri As UC_DataGridView
    Public WithEvents flexBilancio As UC_DataGridView
    ''' <summary>
    ''' Because every field is WithEvents, assigning a different control moves any Handles-clause
    ''' handlers to the new instance, and assigning Nothing detaches them.
    ''' </summary>
    Public WithEvents flexBilancioTmp As UC_DataGridView
    Public WithEvents flexAbbinamentiCosti As UC_DataGridView
    Public WithEvents chkDataStampa As CheckBox
    Public WithEvents chkSoloEconomico As CheckBox
    Public WithEvents chkCodContiOff As CheckBox
    Public WithEvents flexCentriRicavo As UC_DataGridView
    Public WithEvents flexCentriCosto As UC_DataGridView
    Public WithEvents btnRegistraCentri As Button
    Public WithEvents cmdRegistraAbbinaIndiretti As Button
    Public WithEvents LabelHelpAbbinaTop As Label
    Public WithEvents chkSoloCC_CP As CheckBox
    Public WithEvents chkAbbinaCCDeskAgg As CheckBox
    Public WithEvents Label10 As Label
    Public WithEvents btnCalcolaSuRicavi As Button
    Public WithEvents btnCalcolaSuCosti As Button
    Public WithEvents btnGuida As Button
    ''' <summary>
    ''' Each field holds Nothing until something assigns it, so any code that reads one before then
    ''' gets a null reference.
    ''' </summary>
    Public WithEvents chkSelTuttoCosti As CheckBox
    Public WithEvents chkSelTuttoRicavi As CheckBox
    Public WithEvents flexAbbinamentiRicavi As UC_DataGridView
    Public WithEvents Label11 As Label
    Public WithEvents btnCalcolaSuCosti_Ric As Button
    Public WithEvents Label12 As Label
    Public WithEvents cmdRegistraAbbinaRicavi As Button
    Public WithEvents cmdXLS As Button
    Public WithEvents cmdPDF As Button
    Public WithEvents cmdElaboraProspetto As Button
End Class
End Namespace
