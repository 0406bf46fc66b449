' Stand-in for the VB6 control arrays of Microsoft.VisualBasic.Compatibility.VB6 (TextBoxArray, ButtonArray, ...):
' controls registered with SetIndex, read back by index (default Item) or GetIndex, and the events 004 handles
' (Click, TextChanged, Validating) raised by the array with the control as sender.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public MustInherit Class ControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _items As New SortedDictionary(Of Short, T)

        ''' <summary>
        ''' The array forwards only these three events, with the control as sender; the VB6
        ''' compatibility arrays expose and forward the full event set of their control type, such
        ''' as KeyPress, Enter and Leave.
        ''' </summary>
        Public Event Click As EventHandler
        Public Event TextChanged As EventHandler
        Public Event Validating As CancelEventHandler

        Protected Sub New()
        End Sub

        Protected Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(index As Short) As T
            Get
                Dim c As T = Nothing
                If Not _items.TryGetValue(index, c) Then Throw New ArgumentOutOfRangeException(NameOf(index), index, "No control has this index.")
                Return c
            End Get
        End Property

        Public Function GetIndex(ctl As T) As Short
            For Each kv In _items
                If kv.Value Is ctl Then Return kv.Key
            Next
            Throw New ArgumentException("The control is not in this array.", NameOf(ctl))
        End Function

        Public Sub SetIndex(ctl As T, index As Short)
            For Each kv In _items.Where(Function(x) x.Value Is ctl).ToList()
                _items.Remove(kv.Key)
            Next
            Dim old As T = Nothing
            If _items.TryGetValue(index, old) Then Unhook(old)
            _items(index) = ctl
            Unhook(ctl)
            AddHandler ctl.Click, AddressOf OnItemClick
            AddHandler ctl.TextChanged, AddressOf OnItemTextChanged
            AddHandler ctl.Validating, AddressOf OnItemValidating
        End Sub

        Private Sub Unhook(ctl As T)
            RemoveHandler ctl.Click, AddressOf OnItemClick
            RemoveHandler ctl.TextChanged, AddressOf OnItemTextChanged
            RemoveHandler ctl.Validating, AddressOf OnItemValidating
        End Sub

        Private Sub OnItemClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Private Sub OnItemTextChanged(sender As Object, e As EventArgs)
            RaiseEvent TextChanged(sender, e)
        End Sub

        Private Sub OnItemValidating(sender As Object, e As CancelEventArgs)
            RaiseEvent Validating(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TextBoxArray : Inherits ControlArray(Of TextBox)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ButtonArray : Inherits ControlArray(Of Button)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class RadioButtonArray : Inherits ControlArray(Of RadioButton)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ComboBoxArray : Inherits ControlArray(Of ComboBox)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class LabelArray : Inherits ControlArray(Of Label)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class PanelArray : Inherits ControlArray(Of Panel)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class CheckBoxArray : Inherits ControlArray(Of CheckBox)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class GroupBoxArray : Inherits ControlArray(Of GroupBox)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace
