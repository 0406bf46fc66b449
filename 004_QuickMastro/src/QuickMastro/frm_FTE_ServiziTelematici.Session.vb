Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

Namespace QuickMastro
''' <summary>Update key saved by ImportSupplierFiles before the table is rewritten: the query that finds
''' the row again and the record id put back on it.</summary>
Public Class PendingUpdate
    Public LookupKey As String
    Public RecordId As String
End Class

''' <summary>A ZIP supply row ImportSupplierFiles unpacks into one row per file.</summary>
Public Class stcrForniZip
    Public strREGNUM As String, strNomeFile As String, strIDFORNI As String
    Public strNPROG As String, strDTFORNI As String
    Public idRec As Long, iTotXML As Long
End Class

''' <summary>
''' State of the telematic service session: the login, its AES-encrypted password and the year archive
''' ("FTE_" + year) the screen works on, and the folder the downloaded files land in (the one the screen
''' deletes and unpacks them from). The remote service itself is not reachable from this build, so a
''' password change is refused.
''' </summary>
Public Module clsGlobalProxy
    Public Login As String = ""
    Public Password As String = ""
    Public Anno As String = ""
    Public ReadOnly Property pubDownloadPath As String
        Get
            Return AppState.BillToAddress
        End Get
    End Property
    Public Function ChangePassword(ByVal newPassword As String) As Threading.Tasks.Task(Of strcPingResult)
        Dim result As New strcPingResult With {.sLogin = Login, .errorCode = 1, .Message = "01-Servizio telematico non raggiungibile."}
        If Trim(newPassword) = "" Then result.Message = "02-La nuova password è vuota."
        Return Threading.Tasks.Task.FromResult(result)
    End Function
End Module

''' <summary>AES (CBC, PKCS7) of a text with a key made from a pass phrase (SHA-256 of it, IV from its
''' MD5), as Base64. decrypt True turns such Base64 back into the text.</summary>
Public Module cls_AES
    Public Function AESE(ByVal text As String, ByVal passPhrase As String, ByVal decrypt As Boolean) As String
        Dim keyBytes As Byte() = Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(passPhrase))
        Dim ivBytes As Byte() = Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(passPhrase))
        Using aes = Security.Cryptography.Aes.Create()
            If decrypt Then
                Dim data As Byte() = Convert.FromBase64String(text)
                Return System.Text.Encoding.UTF8.GetString(aes.CreateDecryptor(keyBytes, ivBytes).TransformFinalBlock(data, 0, data.Length))
            End If
            Dim plain As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(aes.CreateEncryptor(keyBytes, ivBytes).TransformFinalBlock(plain, 0, plain.Length))
        End Using
    End Function
End Module

Partial Public Class frm_FTE_ServiziTelematici
    ''' <summary>An index table entry; nothing reads its members.</summary>
    Public Class strcIndiceTable
    End Class

    ' Row status codes coloured by OnGridPaint: placeholders naming the key.
    Private Const QST_FTE_PROGRAMMATO As String = "QST_FTE_PROGRAMMATO"
    Private Const QST_FTE_PROGRAMMATO_AUT As String = "QST_FTE_PROGRAMMATO_AUT"
    ' Type caption OnGridPaint shows in bold; the button is not placed on the form.
    Friend WithEvents Button6 As New Button

    ''' <summary>
    ''' Fills the list with the supplies of the header table (the table the delete, import and rewrite
    ''' routines work on): one row per record whose supply date falls in the month of the selected tree
    ''' node (all months when no month node is selected). Column 0 is the selection box, 1 the supply id,
    ''' 3 the register number, 5 the state, 6 the progressive, 8 the supply date, 10 the file, 11 the
    ''' certificate file.
    ''' </summary>
    Private Sub LoadData()
        InizializzaGriglia()
        Dim node As TreeNode = TreeViewForniture.SelectedNode
        Dim month As Integer = If(node IsNot Nothing AndAlso node.Level = 2, node.Index + 1, 0)
        If Data.BatchRunner.OpenAltFileWithRetry("") = 0 Then Exit Sub
        sx_Select(CShort(Data.BatchRunner.AltUseStatus))
        sx_GoTop()
        Do While sx_Eof() = 0
            Dim supplyDate As String = sx_GetString(Resources2.StringTable.GetString2(949448)).Trim
            If month = 0 OrElse AmountTools.AppHelpers.ParseDate(supplyDate, False).Month = month Then
                Dim r As Integer = dgwLISTA.Rows.Add()
                dgwLISTA.Rows(r).Cells(0).Value = False
                dgwLISTA.set_TextMatrix(r, 1, sx_GetString(Resources2.StringTable.GetString2(113424)).Trim)
                dgwLISTA.set_TextMatrix(r, 3, sx_GetString(Resources2.StringTable.GetString2(490636)).Trim)
                dgwLISTA.set_TextMatrix(r, 5, sx_GetString(Resources2.StringTable.GetString2(949406)).Trim)
                dgwLISTA.set_TextMatrix(r, 6, sx_GetString(Resources2.StringTable.GetString2(870062)).Trim)
                dgwLISTA.set_TextMatrix(r, 8, supplyDate)
                dgwLISTA.set_TextMatrix(r, 10, sx_GetString(Resources2.StringTable.GetString2(949428)).Trim)
                dgwLISTA.set_TextMatrix(r, 11, sx_GetString(Resources2.StringTable.GetString2(949466)).Trim)
            End If
            sx_Skip(1)
        Loop
        sx_Close()
    End Sub

    ''' <summary>Shows the supplies of a month node: selects it and reloads the list.</summary>
    Private Sub CaricaForniture(ByVal node As TreeNode)
        If node Is Nothing Then Exit Sub
        TreeViewForniture.SelectedNode = node
        If node.Tag IsNot Nothing Then lblFiltroCedCessionario.Text = node.Tag.ToString()
        LoadData()
    End Sub

    ''' <summary>Keeps the referent and municipality ids of the settings as the provider the services
    ''' work for.</summary>
    Private Sub GetProprietariStrutture(ByVal idReferente As Long, ByVal idComune As Long)
        ProviderCode = idReferente.ToString() & "/" & idComune.ToString()
    End Sub

    ''' <summary>Opens the supply header and detail tables once, so the ones missing are created, and
    ''' closes them.</summary>
    Private Sub OpenSchedeValori()
        Data.BatchRunner.OpenAltFileWithRetry("")
        Data.BatchRunner.AcquireSecondaryHandle("")
        sx_CloseAll()
    End Sub

    ''' <summary>Brings the outcome files of the following year's download folder ("FTE_" + next year
    ''' beside the current one) into the current one, so their outcomes are read with this year's.</summary>
    Private Sub AggiornaEsitiDalAnnoSucc()
        Dim current As String = clsGlobalProxy.pubDownloadPath
        If Trim(current) = "" Then Exit Sub
        Dim nextYear As String = current.Replace(AppState.ArchiveKey, (Val(AppState.ArchiveKey) + 1).ToString())
        If nextYear = current OrElse Not Directory.Exists(nextYear) Then Exit Sub
        For Each f As String In Directory.GetFiles(nextYear)
            Dim target As String = Path.Combine(current, Path.GetFileName(f))
            If Not File.Exists(target) Then File.Copy(f, target)
        Next
    End Sub

    ''' <summary>Stores the login typed in the login dialog in the settings record it is read from.</summary>
    Private Sub AggiornaDatiLogin()
        If Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True) Then
            sx_Replace(Resources2.StringTable.GetString2(425938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ProviderName))
            sx_Commit()
            sx_Close()
        End If
    End Sub

    ''' <summary>Creates the folders of the definitive requests of a login under the download folder.</summary>
    Private Sub CreaFolderRichiesteDefinitive(ByVal login As Object, ByVal subFolder As Object)
        Dim baseFolder As String = Path.Combine(clsGlobalProxy.pubDownloadPath, Trim(CStr(login)))
        Directory.CreateDirectory(baseFolder)
        If Trim(CStr(subFolder)) <> Trim(CStr(login)) Then Directory.CreateDirectory(Path.Combine(baseFolder, Trim(CStr(subFolder))))
    End Sub
End Class

''' <summary>Login of the telematic services: login, year and password; pubResult tells whether it was
''' confirmed with a login given.</summary>
Public Class frm_FTE_LoginServiziTelematici
    Inherits Form
    Public pubResult As Boolean
    Public txtLogin As New TextBox With {.Location = New Point(12, 12), .Width = 220}
    Public txtAnno As New TextBox With {.Location = New Point(12, 40), .Width = 80}
    Public txtPassword As New TextBox With {.Location = New Point(12, 68), .Width = 220, .UseSystemPasswordChar = True}
    Private WithEvents btnOk As New Button With {.Text = "OK", .Location = New Point(12, 100)}
    Private WithEvents btnCancel As New Button With {.Text = "Annulla", .Location = New Point(100, 100)}
    Public Sub New()
        Text = "Login" : ClientSize = New Size(250, 135)
        Controls.AddRange({txtLogin, txtAnno, txtPassword, btnOk, btnCancel})
        AcceptButton = btnOk : CancelButton = btnCancel
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        pubResult = Trim(txtLogin.Text) <> ""
        Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        pubResult = False
        Close()
    End Sub
End Class

''' <summary>Export of the downloaded supply files: copies the files of the download folder written in
''' the date range into a chosen folder. pubTipologia is the archive type the caller shows; the register
''' boxes are the caller's choice, shown as given.</summary>
Public Class frm_ExportFTE
    Inherits Form
    Public pubTipologia As String = ""
    Public DTPFiltroINI As New mrTextbox.mrTextbox With {.Location = New Point(12, 12), .Width = 100}
    Public DTPFiltroEND As New mrTextbox.mrTextbox With {.Location = New Point(120, 12), .Width = 100}
    Public chkReg1 As New CheckBox With {.Text = "1", .Location = New Point(12, 40), .Width = 40}
    Public chkReg2 As New CheckBox With {.Text = "2", .Location = New Point(56, 40), .Width = 40}
    Public chkReg3 As New CheckBox With {.Text = "3", .Location = New Point(100, 40), .Width = 40}
    Public chkReg4 As New CheckBox With {.Text = "4", .Location = New Point(144, 40), .Width = 40}
    Private WithEvents btnExport As New Button With {.Text = "Esporta", .Location = New Point(12, 70)}
    Public Sub New()
        Text = "Esporta" : ClientSize = New Size(240, 105)
        Controls.AddRange({DTPFiltroINI, DTPFiltroEND, chkReg1, chkReg2, chkReg3, chkReg4, btnExport})
    End Sub
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim source As String = clsGlobalProxy.pubDownloadPath
        If Not Directory.Exists(source) Then Exit Sub
        Using dlg As New FolderBrowserDialog
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim fromDate As Date = AmountTools.AppHelpers.ParseDate(CStr(DTPFiltroINI.Value), False)
            Dim toDate As Date = AmountTools.AppHelpers.ParseDate(CStr(DTPFiltroEND.Value), False)
            If toDate = Date.MinValue Then toDate = Date.MaxValue.Date
            Dim copied As Integer = 0
            For Each f As String In Directory.GetFiles(source)
                Dim written As Date = File.GetLastWriteTime(f).Date
                If written >= fromDate AndAlso written <= toDate Then File.Copy(f, Path.Combine(dlg.SelectedPath, Path.GetFileName(f)), True) : copied += 1
            Next
            MsgBox(copied & " file esportati.", MsgBoxStyle.Information, Text)
        End Using
    End Sub
End Class
End Namespace
