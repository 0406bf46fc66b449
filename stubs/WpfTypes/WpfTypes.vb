' Stand-in for the two WPF types 004 uses (PresentationFramework is not referenced, as it would rebind the WinForms
' OpenFileDialog): System.Windows.Thickness (margins as four Doubles) and System.Windows.HorizontalAlignment.
Namespace System.Windows
    Public Structure Thickness
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double

        Public Sub New(left As Double, top As Double, right As Double, bottom As Double)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
    End Structure

    Public Enum HorizontalAlignment
        Left = 0
    End Enum
End Namespace
