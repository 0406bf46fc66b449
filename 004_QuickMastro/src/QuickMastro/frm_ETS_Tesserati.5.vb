' Sets up the member-card form: a constructor plus one key handler. The constructor sets date
' lower bounds and gives three combo boxes a single first entry. It builds a subscription list
' whose first element is a blank placeholder. If RunQuaternaryTagSync returns True, it walks the
' Apollo cursor and adds each matching record to the list and the combos. The KeyDown handler
' swaps Enter for another keystroke on some control types.
Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form

    Public WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox
    Public WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
    Public WithEvents DTP_CERTIFICATO As mrTextbox.mrTextbox
    Friend WithEvents GB_GENITORI As GroupBox
    Friend WithEvents GB_FIGLI As GroupBox
    Public WithEvents gridFigli As UC_FLEXGRID.UC_DataGridView
    Public WithEvents gridGenitori As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents txtDeskFatturante As mrTextbox.mrTextbox
    Friend WithEvents Label43 As Label
    Friend WithEvents txtCodFatturante As mrTextbox.mrTextbox
    Friend WithEvents chkFigli As CheckBox
    Friend WithEvents lblCAMPO2 As Label
    Friend WithEvents txtCAMPO2 As mrTextbox.mrTextbox
    Friend WithEvents lblCAMPO1 As Label
    Friend WithEvents txtCAMPO1 As mrTextbox.mrTextbox

    ''' <summary>
    ''' Index 0 is the blank placeholder. After that, items are added in the same branch as
    ''' cmbTipologia items, so cmbTipologia's index i lines up with element i here.
    ''' </summary>
    Private _subscriptionList As List(Of Mod_VARIE_ETS.clsAbbonamenti)
    Public pubIsNewRecord As Boolean = True
    Public pubCodQuota As String = ""
    Public pubCodTesserato As String = ""
    Public pubCodAna As String = ""

    Dim _maxRecords As Int32 = 1000
    Dim _searchText As String = ""
    Dim _lastCode As String = ""
    Dim _lastDescription As String = ""
    Dim _lastType As String = ""
    Dim _lastSubscription As String = ""
    Dim _lastDate As String = ""
    Dim _childCount As Int32 = 0
    Dim _childDeleteColumn As Int32 = 0
    Dim _filterIndex As Int32 = 0
    Dim _parentLookupColumn As Int32 = 0
    Dim _accessLevel As Int32 = 0

    Public Sub New()

        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DTP_Scaduti.MinDate = Date.Parse(Resources2.StringTable.GetString2(101716))
        DTP_Scaduti.Value = Today()

        ' Date.Parse uses the current culture and throws FormatException if the resource text is
        ' not a date in that culture.
        DTP_InizioIscrizione.MinDate = Date.Parse(Resources2.StringTable.GetString2(800036))
        DTP_FineIscrizione.MinDate = Date.Parse(Resources2.StringTable.GetString2(800036))
        DTP_CERTIFICATO.MinDate = Date.Parse(Resources2.StringTable.GetString2(101716))

        With cmbTipologiaFiltro.Items
            .Clear()
            .Add(Resources2.StringTable.GetString2(220818))
        End With
        cmbTipologiaFiltro.SelectedIndex = 0

        With cmbAbbonamentoFiltro.Items
            .Clear()
            .Add(Resources2.StringTable.GetString2(220818))
        End With
        cmbAbbonamentoFiltro.SelectedIndex = 0

        With cmbTipologia.Items
            .Clear()
            .Add(Resources2.StringTable.GetString2(220818))
        End With
        cmbTipologia.SelectedIndex = 0

        _subscriptionList = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
        Dim clsNull As New Mod_VARIE_ETS.clsAbbonamenti
        ' The placeholder sits at index 0 to match the first entry already put in cmbTipologia.
        _subscriptionList.Add(clsNull)

        ' If this returns False, no record is read: the combos keep only their first entry and the
        ' list keeps only the placeholder.
        If Data.BatchRunner.RunQuaternaryTagSync("", True) Then

            Dim strCodice As String
            Dim strDescrizione As String
            Dim strTipologia As String
            Dim sgnImporto As Double
            Dim strGiorniSupplettivi As String

            ' Reads the current row and then moves with sx_Skip(1) until sx_Eof is non-zero. The
            ' cursor is closed only after the loop ends.
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                strCodice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))
                strTipologia = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000))
                strDescrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282)).TrimEnd()
                ' Val reads the leading number with a period as the decimal mark, so "12.5" gives
                ' 12.5 and text with no leading digits gives 0.
                sgnImporto = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(28878)))
                strGiorniSupplettivi = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(800060)).Trim()

                ' The two marker checks are independent. A record whose type contains both markers
                ' goes into the type combos and also the subscription filter.
                If strTipologia.Contains(Resources2.StringTable.GetString2(820424)) Then

                    Dim clsAbb As New Mod_VARIE_ETS.clsAbbonamenti

                    clsAbb.dImporto = sgnImporto
                    clsAbb.sGiorni = strGiorniSupplettivi
                    clsAbb.strCodice = strCodice
                    clsAbb.strDesk = strDescrizione
                    _subscriptionList.Add(clsAbb)

                    ' The display text is the code, a resource separator, and then the trimmed
                    ' description.
                    cmbTipologia.Items.Add(strCodice & Resources2.StringTable.GetString2(480) & strDescrizione)
                    cmbTipologiaFiltro.Items.Add(strCodice & Resources2.StringTable.GetString2(480) & strDescrizione)

                End If

                ' Records with this marker only feed the subscription filter and add nothing to
                ' _subscriptionList.
                If strTipologia.Contains(Resources2.StringTable.GetString2(254296)) Then
                    cmbAbbonamentoFiltro.Items.Add(strCodice & Resources2.StringTable.GetString2(480) & strDescrizione)
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        End If

    End Sub

#Region "FUNZIONI GENERALI"



    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Uses And, not AndAlso, so both sides are evaluated. The type-name test is
        ' case-insensitive because of ToLower.
        If e.KeyCode = Keys.Enter And Me.ActiveControl.GetType().Name.ToLower.Contains(Resources2.StringTable.GetString2(800094)) Then
            e.SuppressKeyPress = True
            ' SuppressKeyPress stops the Enter from reaching the control, and SendKeys queues the
            ' replacement keystroke for the active window.
            SendKeys.Send(Resources2.StringTable.GetString2(265720))
        End If
    End Sub

#End Region

End Class
End Namespace
