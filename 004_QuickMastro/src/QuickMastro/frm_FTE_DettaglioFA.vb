' Holds the designer-side part of a Windows Forms dialog. It declares the control fields for a
' tabbed layout of grids, text boxes, labels, buttons and check boxes, plus the public and private
' fields that hold the form's state. Dispose frees the component container before the base form,
' so the components it holds are released along with the form.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_FTE_DettaglioFA
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the base
        ' form still releases its own resources.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True) and only if
            ' it was created; with disposing False, only the base call runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPageFT As TabPage
    Friend WithEvents DGW_CONTI As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PanelMain As Panel
    Friend WithEvents txtIBAN As mrTextbox.mrTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDataScadenza As mrTextbox.mrTextbox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtModalitaPag As mrTextbox.mrTextbox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnRicarica As Button
    Friend WithEvents txtRitenuta As mrTextbox.mrTextbox
    Friend WithEvents LabelRitenuta As Label
    Friend WithEvents LabelTotale As Label
    Friend WithEvents LabelFornitore As Label
    Friend WithEvents LabelNumero As Label
    Friend WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txtPartitaIVA As mrTextbox.mrTextbox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents txtDataDoc As mrTextbox.mrTextbox
    Friend WithEvents LabelData As Label
    Friend WithEvents TabPageFVIntra As TabPage
    Friend WithEvents TabPageGCIntra As TabPage
    Friend WithEvents DGW_FAI_VEN As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents txtDescrizioneFAI_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents DGW_FAI_GC As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents TabPageFVRevCharge As TabPage
    Friend WithEvents TabPageGCRevCharge As TabPage
    Friend WithEvents DGW_FARC_VEN As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDescrizioneFARC_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents DGW_FARC_GC As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents btnShowXML As Button
    Friend WithEvents chkApplicaIndetraibilita As CheckBox
    Friend WithEvents btnAddRiga As Button
    Friend WithEvents chkSbloccaCelle As CheckBox
    Friend WithEvents txtArrotonda As mrTextbox.mrTextbox
    Friend WithEvents lblArrotonda As Label

    ''' <summary>
    ''' Typing this field as the import form lets code here reach that form's public members; it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Public pubCallerForm As frm_FTE_Import_FTELE_XML

    Public pubColAggLeft As Integer
    ''' <summary>
    ''' These are plain public fields with no property logic, so whatever a caller assigns is read
    ''' as it stands; numeric ones start at 0.
    ''' </summary>
    Public pubiIdxFT As Long
    Public pubiIdxBody As Long
    Public pubRowGrigliaCaller As Long
    ''' <summary>
    ''' Until assigned, this holds the Color structure's default value, Color.Empty.
    ''' </summary>
    Private _highlightColor As Color
    Public DOC_TYPE As String
    Public pubiRegNum As Integer
    Public pubFullFileXMLURL As String
    Public pubCodFornitore As String
    Public pubCodIVAIND As String
    Public pubALIQINDE As String

    ''' <summary>
    ''' Integer default 0 applies until this is assigned.
    ''' </summary>
    Private _buttonColumnIndex As Integer
    ''' <summary>
    ''' These string fields start as Nothing until assigned, so any code reading them must allow for
    ''' that.
    ''' </summary>
    Private FaiSecondAccountCode As String
    Private FaiCodeSix As String
    Private FaiCodeOne As String
    Private FaiCodeTwo As String
    Private FaiCodeThree As String
    Private FaiCodeFour As String
    Private FaiCodeFive As String
    Private FaiAccountCode As String
    Private FaiThirdAccountCode As String
    Private FaiSecondDescription As String
    Private SupplierAccountCode As String
    Private SupplierDescription As String
    Private FarcAccountCode As String
    Private FarcSecondAccountCode As String
    Private FarcDescription As String
    Private FarcSecondDescription As String
End Class
End Namespace
