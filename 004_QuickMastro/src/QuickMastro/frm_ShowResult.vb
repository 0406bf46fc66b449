Namespace QuickMastro
''' <summary>
''' Progress window of the first install (missing from the first commit); SetupRoutines hides and
''' closes it once the folders are copied.
''' </summary>
Public Class frm_ShowResult
    Inherits Form
End Class
End Namespace
