Imports System.IO
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_FTE_GeneraFornitura
    ' Company name and code (the ones the telematic services window shows), the path separator, the
    ' country prefix of the e-invoice file names a supply name must carry, and the message title.
    Private ReadOnly Property gDittaNome As String
        Get
            Return Trim(AppState.PaddedSpacer)
        End Get
    End Property
    Private ReadOnly Property gdittaCOD As String
        Get
            Return Trim(AppState.ArchivePath)
        End Get
    End Property
    Private ReadOnly gDIRSEPARATOR As String = Path.DirectorySeparatorChar
    Private Const gFatturaB2B_NomePF As String = "IT"
    Private ReadOnly ApplicationName As String = My.Application.Info.Title

    ''' <summary>
    ''' Lists the e-invoice files waiting in the register's folder (ShipToAddress + company code +
    ''' register, the folder ExportSupplierFiles takes them from): column 0 the selection box, 1 the
    ''' progressive, 4 the file date, 12 the file name, 13 its size in KB (ExportSupplierFiles sums it
    ''' against the supply limit), 16 the full path.
    ''' </summary>
    Private Sub LoadData()
        Dim folder As String = AppState.ShipToAddress & gdittaCOD & Format(pubNUMREGISTRO, Resources2.StringTable.GetString2(1580))
        With dgwLISTA
            .RowCount = 0
            .Cols = 18
            .ColDataType(0) = GetType(Boolean)
            If Not Directory.Exists(folder) Then Exit Sub
            Dim n As Integer = 0
            For Each f As String In Directory.GetFiles(folder)
                Dim ext As String = Path.GetExtension(f).ToUpperInvariant()
                If ext <> ".XML" AndAlso ext <> ".P7M" Then Continue For
                n += 1
                Dim r As Integer = .Rows.Add()
                .Rows(r).Cells(0).Value = False
                .set_TextMatrix(r, 1, n.ToString("00000"))
                .set_TextMatrix(r, 4, File.GetLastWriteTime(f).ToString("dd/MM/yyyy"))
                .set_TextMatrix(r, 12, Path.GetFileNameWithoutExtension(f))
                .set_TextMatrix(r, 13, Math.Ceiling(New FileInfo(f).Length / 1024.0).ToString())
                .set_TextMatrix(r, 16, f)
            Next
        End With
    End Sub
End Class
End Namespace
