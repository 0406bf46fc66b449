' Declares the per-instance state of a Windows Forms form: a component container, a tooltip, a
' public label collection, public flags and text values, and private decimal totals, counters and
' string buffers, each starting at its type default because none has an initializer.
Namespace CertificationForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form
    Private _components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public _sessionState As FormControls.ControlCollections.LabelCollection
    Public FlagOne As Boolean
    Public LastSequence As String
    Public FilingType As String
    Public FlagTwo As Boolean
    ''' <summary>
    ''' As a Short this holds only values from -32768 to 32767.
    ''' </summary>
    Public ImportStatus As Short
    Public IntValue As Integer
    Public NonResidShu As String
    Public FlagThree As Boolean
    ''' <summary>
    ''' Starts as Nothing, not an empty array, so reading Length or indexing it before assignment
    ''' throws.
    ''' </summary>
    Private SelectedItems() As String
    Private SubmissionCode As String
    ''' <summary>
    ''' Decimal fields start at zero and keep exact base-10 values.
    ''' </summary>
    Private _fourthAmount As Decimal
    Private _countTypeOne As Decimal
    Private _firstAmount As Decimal
    Private _countTypeTwo As Decimal
    Private _countTypeThree As Decimal
    Private _sixthAmount As Decimal
    Private _rowCount As Integer
    Private _taxCodeText As String
    Private _headerRecord As String
    Private Note_NettoSpe As String
    Private _cityText As String
    Private _extraText As String
    ''' <summary>
    ''' Like SelectedItems, this is Nothing until an array is assigned.
    ''' </summary>
    Private _exportLines() As String
    Private IntermediaryCode As String
End Class
End Namespace
