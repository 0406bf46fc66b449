' Declares the fields behind a Windows Forms form: buttons, checkboxes, two mrTextbox inputs, a
' save dialog and a tooltip, plus public and private state fields and three gdi32 entry points.
' Fields marked WithEvents let methods bind to their events with Handles clauses. Dispose releases
' the component container before the base form.
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility

Namespace AccrualReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccrualsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, like SaveDialog, so no Handles clause can attach to its events.
    ''' </summary>
    Public ToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdRateoPassivo As System.Windows.Forms.Button
    Public WithEvents cmdCancRateo As System.Windows.Forms.Button
    Public WithEvents cmdRateoAttivo As System.Windows.Forms.Button
    Public WithEvents FrameInsModCan As System.Windows.Forms.GroupBox
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkInScadenza As System.Windows.Forms.CheckBox
    Public WithEvents chkRicavi As System.Windows.Forms.CheckBox
    Public WithEvents chkCosti As System.Windows.Forms.CheckBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public SaveDialog As System.Windows.Forms.SaveFileDialog

#Region "Variabili per tooltip"
    Public _titleText As String
    Public _subtitleText As String
    Public _footerText As String
#End Region
#Region "Per l'invio delle scritture"
    ''' <summary>
    ''' Typed Object, so any value, including Nothing, can be stored; reading them as a specific
    ''' type needs a conversion or late binding.
    ''' </summary>
    Public _startValue As Object
    Public _endValue As Object
    Public _openingValue As Object
    Public _closingValue As Object
    Public _previousValue As Object
    Public _currentValue As Object
    Public _includeAll As Boolean
#End Region
#Region "Variabili locali"
    Private _pendingSearch As String
    ''' <summary>
    ''' Short limits these to -32768 through 32767.
    ''' </summary>
    Private _pageIndex As Short
    Private _cachedData As Object
    Private _sortOrder As Short
#End Region
#Region "Stampa"
    ''' <summary>
    ''' Declare Ansi marshals the String as single-byte ANSI text; nCount is the number of
    ''' characters to draw from lpString.
    ''' </summary>
    Private Declare Ansi Function TextOutA Lib "gdi32" Alias "TextOutA" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    ''' <summary>
    ''' colorref packs a COLORREF as &amp;H00BBGGRR, so pure red is &amp;HFF and pure blue is
    ''' &amp;HFF0000.
    ''' </summary>
    Private Declare Ansi Function SetTextColor Lib "gdi32" Alias "SetTextColor" (ByVal hdc As Integer, ByVal colorref As Integer) As Integer
    Private Declare Ansi Function SetFontSize Lib "gdi32" Alias "SetFontSize" (ByVal hdc As Integer, ByVal size As Integer) As Integer
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the container's components are
        ' released only then.
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form still releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
