' Three typed lists hold labels, radio buttons and panels, and each can be tied to a component
' container passed to its constructor. Add puts a control in the list and, when a container was
' given, in that container too. EndInit registers every listed control with the container.
' SetOrAppend replaces the item at a valid index and otherwise appends, without touching the
' container. The radio button list also passes each member's CheckedChanged on as its own
' SelectionChanged event, but only for buttons already in the list when BeginInit runs.
Namespace FormControls
Module ControlCollections
    Public Class LabelCollection
        Inherits List(Of Label)
        Implements ComponentModel.ISupportInitialize
        ''' <summary>
        ''' Stays Nothing when built with the parameterless constructor or with a Nothing container,
        ''' and then no control is ever registered with a container.
        ''' </summary>
        Private components As System.ComponentModel.IContainer

        Public Sub New()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            ' With no container, EndInit does nothing.
            If components IsNot Nothing Then
                For Each ct As Label In Me
                    components.Add(ct)
                Next
            End If
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If (container IsNot Nothing) Then
                components = container
            End If
        End Sub

        ''' <summary>
        ''' Overloads hides List.Add, so a call made through a List(Of Label) reference reaches the
        ''' base Add and skips the container.
        ''' </summary>
        Public Overloads Sub Add(ByVal label As Label)
            MyBase.Add(label)
            If components IsNot Nothing Then
                components.Add(label)
            End If
        End Sub

        Public Sub SetOrAppend(ByVal label As Label, ByVal index As Integer)
            ' Example: with 3 items, index 2 replaces the last one, while index 3 or -1 appends a
            ' fourth item.
            If index >= 0 AndAlso index < Me.Count Then
                Me.Item(index) = label
            Else
                ' MyBase.Add is used here, so the appended label is not put in the container.
                MyBase.Add(label)
            End If
        End Sub
    End Class

    Public Class RadioButtonCollection
        Inherits List(Of RadioButton)
        Implements Global.System.ComponentModel.ISupportInitialize

        Private components As System.ComponentModel.IContainer
        ''' <summary>
        ''' Raised with the changed button as sender, whenever CheckedChanged fires on a wired
        ''' button.
        ''' </summary>
        Public Event SelectionChanged As EventHandler(Of EventArgs)

        Public Sub New()
        End Sub

        Public Function IndexOfButton(ByVal rdo As RadioButton) As Integer
            Return MyBase.IndexOf(rdo)
        End Function

        Public Sub SetOrAppend(ByVal rdo As RadioButton, ByVal index As Integer)
            If index >= 0 AndAlso index < Me.Count Then
                Me.Item(index) = rdo
            Else
                MyBase.Add(rdo)
            End If
        End Sub


        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            ' Only buttons in the list at this moment get the handler, so buttons added later
            ' never raise SelectionChanged.
            For Each MyControl As RadioButton In Me
                AddHandler MyControl.CheckedChanged, AddressOf valueChanged
            Next
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If components IsNot Nothing Then
                For Each ct As RadioButton In Me
                    components.Add(ct)
                Next
            End If
        End Sub
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If (container IsNot Nothing) Then
                components = container
            End If
        End Sub
        Public Overloads Sub Add(ByVal radioButton As RadioButton)
            MyBase.Add(radioButton)
            If components IsNot Nothing Then
                components.Add(radioButton)
            End If
        End Sub
        Private Sub valueChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Only radio buttons are wired to this handler, so the cast holds for every sender it
            ' receives.
            Dim radio As RadioButton = CType(sender, RadioButton)

            RaiseEvent SelectionChanged(radio, e)
        End Sub
    End Class

    Public Class PanelCollection
        Inherits List(Of Panel)
        Implements ComponentModel.ISupportInitialize
        Public Sub New()
        End Sub

        Public Function IndexOfPanel(ByVal pnl As Panel) As Integer
            Return MyBase.IndexOf(pnl)
        End Function

        Public Sub SetOrAppend(ByVal pnl As Panel, ByVal index As Integer)
            If index >= 0 AndAlso index < Me.Count Then
                Me.Item(index) = pnl
            Else
                MyBase.Add(pnl)
            End If
        End Sub

        ''' <summary>
        ''' As in the other lists, only the container constructor sets this field.
        ''' </summary>
        Private components As System.ComponentModel.IContainer
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If components IsNot Nothing Then
                For Each ct As Panel In Me
                    components.Add(ct)
                Next
            End If
        End Sub
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            Me.New()
            If (container IsNot Nothing) Then
                components = container
            End If
        End Sub
        Public Overloads Sub Add(ByVal pan As Panel)
            MyBase.Add(pan)
            If components IsNot Nothing Then
                components.Add(pan)
            End If
        End Sub
    End Class
End Module
End Namespace
