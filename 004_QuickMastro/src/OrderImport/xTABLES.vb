' Table-name constants of the order import (written from its caller): the name of the cash journal archive.
Friend Module xTABLES
    Public Const SA_JOURNAL_CASSA As String = "SA_JOURNAL_CASSA"
End Module
