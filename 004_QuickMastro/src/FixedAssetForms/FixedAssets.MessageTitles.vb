Namespace FixedAssetForms
Partial Friend Class FixedAssets
    ''' <summary>Titles of this book's message boxes: the program's name, or the company's.</summary>
    Private ReadOnly Property msgTitle As String
        Get
            Return SessionState.AppState.ProductName
        End Get
    End Property
    Private ReadOnly Property MSG_API_TIT As String
        Get
            Return SessionState.AppState.ProductName
        End Get
    End Property
    Private ReadOnly Property RagioneSociale As String
        Get
            Return SessionState.AppState.CompanyName
        End Get
    End Property

    ''' <summary>Row text pieces for the grids' AddItem: the column separator, and an empty row.</summary>
    Private NotInheritable Class LINFA
        Public Const PiacerePenso As String = vbTab
        Public Const Rigaccapo As String = ""
    End Class
End Class
End Namespace
