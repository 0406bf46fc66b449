' Declares the controls and state of a Windows Forms form, disposed through an overridden Dispose.
' The controls are a tab control with one page for a document and four further pages named
' FVIntra, GCIntra, FVRevCharge and GCRevCharge. Each of those four pages has a grid paired with a
' panel, and the FAI and FARC pages also have customer code and description text boxes. Public
' fields let a caller pass in the form of type frm_FTE_Import_FTELE_XML, row indexes, a
' registration number, an XML file path and customer and VAT codes before the form is used.
Imports QuickMastro
Imports System.Runtime.CompilerServices

Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_FTE_DettaglioFV
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring each control WithEvents lets Handles clauses in other parts of this partial class
    ''' bind its events, and rebind them if the field is reassigned.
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
    Friend WithEvents txtRagione As mrTextbox.mrTextbox
    Friend WithEvents LabelCliente As Label
    Friend WithEvents LabelNumero As Label
    Friend WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txtPartitaIVA As mrTextbox.mrTextbox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents txtDataDoc As mrTextbox.mrTextbox
    Friend WithEvents LabelData As Label
    Friend WithEvents TabPageFVIntra As TabPage
    Friend WithEvents TabPageGCIntra As TabPage
    ''' <summary>
    ''' The FAI grid and panel fields share their prefix with the FAI text boxes and with the
    ''' private _faiDocumentCode and _faiDescription fields.
    ''' </summary>
    Friend WithEvents DGW_FAI_VEN As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtDeskCliente_FAI_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtDescrizioneFAI_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtCodClienteFAI_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label13 As Label
    Friend WithEvents DGW_FAI_GC As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents TabPageFVRevCharge As TabPage
    Friend WithEvents TabPageGCRevCharge As TabPage
    ''' <summary>
    ''' The FARC fields mirror the FAI set, with their own grid, panel, text boxes and private code
    ''' and description fields.
    ''' </summary>
    Friend WithEvents DGW_FARC_VEN As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txtDeskCliente_FARC_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDescrizioneFARC_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCodClienteFARC_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label8 As Label
    Friend WithEvents DGW_FARC_GC As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents btnShowXML As Button
    Friend WithEvents chkApplicaIndetraibilita As CheckBox
    Friend WithEvents lblContribPrev As Label
    Friend WithEvents txtContributiPrev As mrTextbox.mrTextbox
    Friend WithEvents lblContribPrevImporto As Label
    Friend WithEvents txtCodContributi As mrTextbox.mrTextbox
    Friend WithEvents btnAccorpaAliquota As Button
    Friend WithEvents btnAddRiga As Button
    Friend WithEvents chkSbloccaCelle As CheckBox

    Public pubCallerForm As frm_FTE_Import_FTELE_XML ' QUESTO FORM PER PRENDERE ANCHE I VALORE DEI CODICI CLIENTE
    ''' <summary>
    ''' Public Integer exposed to the caller; nothing in this class reads it.
    ''' </summary>
    Public pubColAggLeft As Integer


    Public pubiIdxFT As Long            ' POSIZIONE RIGA DM_FTE_aggiuntivo
    Public pubiIdxBody As Long          ' RIGA BODY DM_FTE_PRIMANOTA,
    Public pubRowGrigliaCaller As Long


    Private _accentColor As Color


    ''' <summary>
    ''' Public string field written from outside; this class does not read it.
    ''' </summary>
    Public DOC_TYPE As String

    Public pubiRegNum As Integer
    Public pubFullFileXMLURL As String

    Public pubCodCliente As String

    Public pubCodIVAIND As String

    Public pubALIQINDE As String

    ''' <summary>
    ''' Private strings only visible inside this class, including its other partial declarations.
    ''' </summary>
    Private _faiDocumentCode As String
    Private _textValue2 As String
    Private _textValue3 As String
    Private _textValue4 As String
    Private _textValue5 As String
    Private _textValue6 As String
    Private _textValue7 As String
    Private _textValue8 As String
    Private _textValue9 As String
    Private _faiDescription As String
    Private _textValue11 As String
    Private _descriptionSuffix As String
    Private _textValue13 As String
    Private _farcDocumentCode As String
    Private _textValue15 As String
    Private _farcDescription As String

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed container
            ' is left alone. The null test covers a form that never created a container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
