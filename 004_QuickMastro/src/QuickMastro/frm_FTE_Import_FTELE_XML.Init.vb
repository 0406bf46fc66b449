' The e-invoice import screen's lost designer part, made as frm_FT_CREA_XML_15's: a plain InitializeComponent
' that creates every control the form declares (its WithEvents fields), puts each on the tab page its name
' belongs to, each input after a label naming it, and joins the handlers whose Handles clauses were lost to
' their controls; the import page's add button takes the files of a chosen folder into the list the imports read.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The lost Load in its plainest form: the import's folders under the company folder (each named
    ''' after its field, as FileSetup names the tables), the grids' set-ups and the invoices' default accounts.</summary>
    Private Sub OnLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim folder As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty
        SessionState.AppState.WarehouseCode = folder & "WarehouseCode" & IO.Path.DirectorySeparatorChar
        SessionState.AppState.ShipToAddress = folder & "ShipToAddress" & IO.Path.DirectorySeparatorChar
        SessionState.AppState.PostalCode = folder & "PostalCode" & IO.Path.DirectorySeparatorChar
        SessionState.AppState.CityName = folder & "CityName" & IO.Path.DirectorySeparatorChar
        ConfigureImportGrid() : CreateGrigliaCOSTI() : ConfigureAbbAliquivaGrid()
        LoadContiPredefinitiFA() : LoadContiPredefinitiFV()
    End Sub

    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        PageSetupDialog1 = New PageSetupDialog()
        Dim made As List(Of Control) = Invoicing8.FormLayoutBuilder.MakeDeclaredControls(Me)
        tabControlMain.Dock = DockStyle.Fill
        Dim pages As TabPage() = {TabPage1, TabPageImportFiles, TabParamFA, TabParamFV, TabParam, TabParamCO}
        Dim flows As New Dictionary(Of TabPage, FlowLayoutPanel)
        For Each p In pages
            p.Text = p.Name
            flows(p) = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            p.Controls.Add(flows(p))
            tabControlMain.TabPages.Add(p)
        Next
        Dim commands As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Dim radios As New Dictionary(Of String, FlowLayoutPanel)
        For Each c In made
            If TypeOf c Is Label OrElse TypeOf c Is GroupBox OrElse TypeOf c Is Panel OrElse TypeOf c Is TabPage OrElse TypeOf c Is TabControl Then Continue For
            Dim target As Control = flows(PageOf(c.Name, pages))
            If TypeOf c Is Button AndAlso target Is flows(pages(0)) Then target = commands
            If TypeOf c Is RadioButton Then ' one group per set the code reads together (RBRegSel1-4, RB_REG1-4, RB_Data*, rbSalda/rbScadenzario)
                Dim key = {"rbregsel", "rb_reg", "rb_data", "rbs"}.First(Function(k) c.Name.ToLowerInvariant().StartsWith(k))
                If Not radios.ContainsKey(key) Then radios(key) = New FlowLayoutPanel With {.AutoSize = True} : target.Controls.Add(radios(key))
                target = radios(key)
            End If
            If TypeOf c Is ButtonBase Then
                c.Text = c.Name : c.AutoSize = True
            ElseIf TypeOf c Is DataGridView Then
                c.Size = If(c Is DGWLista, New Size(1100, 320), New Size(700, 180))
            Else
                target.Controls.Add(New Label With {.Text = c.Name, .AutoSize = True})
            End If
            target.Controls.Add(c)
        Next
        Controls.Add(tabControlMain)
        Controls.Add(commands)
        ClientSize = New Size(1150, 700)
        Text = "FTE XML"

        AddHandler btnImportFV.Click, AddressOf OnImportClick
        AddHandler btnImportCO.Click, AddressOf OnRefreshClick
        AddHandler btnRemoveRecord.Click, AddressOf ImportRecords
        AddHandler btnSavePredefiniti.Click, AddressOf OnResetClick
        AddHandler btnAddFile.Click, Sub(s, e)
                                         Using d As New FolderBrowserDialog()
                                             If d.ShowDialog(Me) = DialogResult.OK Then ListBoxImportFTE.Items.AddRange(IO.Directory.GetFiles(d.SelectedPath))
                                         End Using
                                     End Sub
        ' The account pickers, each on a double click of the code box it fills.
        For Each p In New(Control, EventHandler)() {(txtCodIVAACQ, AddressOf OnSelection2Click), (txtCodIVADIFF_ACQ, AddressOf OnSelection3Click),
                (txtCodIVA_INDETRAIB, AddressOf OnSelection4Click), (txtCodPagamento, AddressOf OnSelection5Click), (txtCodIncassi, AddressOf OnSelection6Click),
                (txtCodIVAVEN, AddressOf OnSelection8Click), (txtCodIVADIFF_VEN, AddressOf OnSelection9Click), (txtCodClienteCEE, AddressOf OnSelection10Click),
                (txtCodTransCEE, AddressOf OnSelection11Click), (txtCodClienteFARC, AddressOf OnSelection12Click), (txtCodTransFARC, AddressOf OnSelection13Click),
                (txtCodRitenute, AddressOf OnSelection14Click), (txtCodRicContributi, AddressOf OnSelection15Click), (txtCodBolli, AddressOf OnSelection16Click),
                (txtCodCASSA, AddressOf OnSelection17Click), (txtCodRicavoPred1, AddressOf OnSelection71Click), (txtCodRicavoPred2, AddressOf OnSelection72Click),
                (txtCodRicavoPred3, AddressOf OnSelection73Click), (txtCodRicavoPred4, AddressOf OnSelection74Click), (txtCodRicavoNonRit, AddressOf OnSelection90Click)}
            AddHandler p.Item1.DoubleClick, p.Item2
        Next
    End Sub

    ''' <summary>The tab page a control belongs on, by the part of the import its name tells: the files to import,
    ''' the receipts', purchases' and sales' default accounts, the VAT-rate table; the rest on the list page.</summary>
    Private Function PageOf(name As String, pages As TabPage()) As TabPage
        Dim n As String = name.ToLowerInvariant()
        If n Like "btnimport*" OrElse n Like "listbox*" OrElse n Like "btnaddfile" OrElse n Like "btndelete*" OrElse n Like "rb_reg#" Then Return pages(1)
        If n Like "*co#" OrElse n Like "*ricavico" OrElse n Like "*predefinitico" OrElse n Like "*incasso#" OrElse n Like "*elettr#" OrElse n Like "*ticket#" OrElse n Like "*dispositivo*" OrElse n Like "*corrispettivi" Then Return pages(5)
        If n Like "*aliqiva*" OrElse n Like "*_ven" OrElse n Like "*indetraib" OrElse n Like "*cassa" OrElse n Like "btnsavepredefiniti" Then Return pages(4)
        If n Like "*acq*" OrElse n Like "*pagamento" OrElse n Like "*costo*" OrElse n Like "*costi" OrElse n Like "*modpag" OrElse n Like "*forni" OrElse n Like "*cee" OrElse n Like "*farc" OrElse n Like "*predefinitifa" Then Return pages(2)
        If n Like "*incassi" OrElse n Like "*ivaven" OrElse n Like "*ricavo*" OrElse n Like "*ritenute" OrElse n Like "*contributi" OrElse n Like "*iban" OrElse n Like "*codicevalore" OrElse n Like "gridaliqricavi" OrElse n Like "*abbmodinc" OrElse n Like "*bolli" OrElse n Like "*mastroclienti*" OrElse n Like "cmbnumreg" OrElse n Like "*predefinitifv" Then Return pages(3)
        Return pages(0)
    End Function
End Class
End Namespace
