' Declares the form's controls as public fields, with WithEvents on those whose events can be
' bound by Handles clauses, and releases the component container when the form is disposed.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports mrClass.CellType
Imports mrClass.GridProperty
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports GemBox.Spreadsheet

Namespace TaxCalculator
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxCalculatorForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' HelpToolTip and SaveXlsDialog lack WithEvents, so their events can only be attached with
    ''' AddHandler.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents chkCalcoli2011 As System.Windows.Forms.CheckBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents frameHelp As System.Windows.Forms.GroupBox
    Public SaveXlsDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexBilancio As UC_FLEXGRID.UC_DataGridView

    Private _cachedTextOne As String

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are disposed only when Disposing is True, which is the explicit
        ' Dispose path rather than finalization.
        If Disposing Then
            ' _components stays Nothing until a container is assigned, so this check avoids a
            ' NullReferenceException.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base form is always released after the container.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
