' Holds a flat set of public fields describing one item, such as text, flags, numeric values and a
' loosely typed value. The constructor only creates a new Button and assigns it to Button.
Namespace App.Panels
    Friend Class ButtonPanel

        ''' <summary>
        ''' Fields start at their language defaults until a caller assigns them: numbers are zero,
        ''' Booleans are False and Strings and Value are Nothing.
        ''' </summary>
        Public Index As Integer
        Public Priority As Short
        Public Rank As Short
        Public Title As String
        Public Label As String
        Public Shadows Tag As String
        Public Description As String
        Public IsEnabled As Boolean
        Public IsSelected As Boolean
        ''' <summary>
        ''' Declared As Object, so it accepts any type, and value types stored here are boxed.
        ''' </summary>
        Public Value As Object
        Public Key As String
        Public Count As Integer
        Public Status As Short
        Public Amount As Double
        Public Code As String
        Public Group As String
        Public Note As String
        Public Owner As String
        Public Category As String
        Public Reference As String
        Public Kind As Short
        Public Source As String
        Public Target As String
        Public Mode As Short
        Public Comment As String
        Public Detail As String
        Public Summary As String
        Public Footer As String

        ''' <summary>
        ''' Each new instance gets its own freshly created Button.
        ''' </summary>
        Public Sub New()
            Button = New Button()
        End Sub
    End Class
End Namespace
