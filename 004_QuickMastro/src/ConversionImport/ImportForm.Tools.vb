Namespace ConversionImport
''' <summary>
''' Operation, filter-mode and action codes the import compares and sets, missing from the first
''' commit. As in QuickMastro.ModConstant, codes with no known text hold their own name.
''' </summary>
Partial Class ImportForm
    Private Const TUTTI As String = "TUTTI", LIBERA As String = "LIBERA", LAVORO As String = "LAVORO", ARTICOLO As String = "ARTICOLO"
    Private Const BUONOPRESTAV As String = "BUONOPRESTAV", MOVDA As String = "MOVDA", MOVVE As String = "MOVVE"
    ''' <summary>Sixth character of a code that picks the batch set by sequence number.</summary>
    Private Const QUESTION_CHAR As String = "?"
End Class
End Namespace
