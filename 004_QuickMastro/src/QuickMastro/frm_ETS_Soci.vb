' Sets up a form whose two type combo boxes list subscriptions read from a record cursor. The
' constructor gives each combo a blank first entry, then walks the cursor through the Apollo API
' and keeps only rows whose type contains "SOCIALE Full Net". Each kept row goes into a
' subscription list, and its "code description" text is added to both combos. The cursor is read
' only when RunQuaternaryTagSync returns True, and it is closed afterwards. ResetForm and
' SetGriglia run after the combos are filled. A key handler turns Enter in mrTextbox fields into
' Tab.
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
   Inherits System.Windows.Forms.Form

   Public WithEvents gridFigli As UC_FLEXGRID.UC_DataGridView
   Friend WithEvents GB_GENITORI As System.Windows.Forms.GroupBox
   Public WithEvents gridGenitori As UC_FLEXGRID.UC_DataGridView
   Friend WithEvents txtDeskFatturante As mrTextbox.mrTextbox
   Friend WithEvents Label43 As System.Windows.Forms.Label
   Friend WithEvents txtCodFatturante As mrTextbox.mrTextbox
   Friend WithEvents lblCAMPO2 As Label
   Friend WithEvents txtCAMPO2 As mrTextbox.mrTextbox
   Friend WithEvents lblCAMPO1 As Label
   Friend WithEvents txtCAMPO1 As mrTextbox.mrTextbox
   Friend WithEvents chkFigli As CheckBox
   Friend WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
   Friend WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox

   Private _figliEditButtonColumnIndex As Integer = 0
   Private _genitoriEditButtonColumnIndex As Integer = 0
   Private _errorCount As Integer = 0
   ''' <summary>
   ''' As filled in the constructor, item i of this list matches combo item i + 1 in both combos,
   ''' because index 0 is the blank entry.
   ''' </summary>
   Private lListaAbbonamenti As List(Of Mod_VARIE_ETS.clsAbbonamenti)
   Public pubCodQuota As String = ""
   Public pubIsNewRecord As Boolean = True
   Public pubCodSoci As String = ""
   Public pubCodAna As String = ""
   Private _pageSize As Integer = 1000
   Private Attachment1Fallback As String = ""
   Private Attachment2Fallback As String = ""
   Private Attachment1FileName As String = ""
   Private Attachment2FileName As String = ""
   Private Attachment1Name As String = ""
   Private Attachment2Name As String = ""
   Private _listaDataFirstColumn As Integer = 0
   Private _accessLevel As Integer = 0
   Private IsInitialized As Boolean = False
   Private PreviousTabName As String = ""

   Public Sub New()

      ' Chiamata richiesta dalla finestra di progettazione.
      InitializeComponent()

      ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
      DTP_InizioIscrizione.MinDate = DateTimePicker.MinimumDateTime
      DTP_FineIscrizione.MinDate = DateTimePicker.MinimumDateTime

      ' The blank item at index 0 is selected so that no type is chosen at start.
      With Me.cmbTipologiaFiltro.Items
         .Clear()
         .Add("")
      End With
      cmbTipologiaFiltro.SelectedIndex = 0

      With Me.cmbTipologia.Items
         .Clear()
         .Add("")
      End With
      cmbTipologia.SelectedIndex = 0


      'carica in collection globale gli abbonamenti...
      'popolo i combo...
      lListaAbbonamenti = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
      ' A False result skips the cursor loop entirely, leaving both combos with only the blank
      ' entry and the list empty.
      If Global.Data.BatchRunner.RunQuaternaryTagSync("", True) Then
         Do Until Apollo.ApolloAPI.sx_Eof() <> 0
            Dim strCodice As String = Apollo.ApolloAPI.sx_GetString("CODICE")
            Dim tipologia As String = Apollo.ApolloAPI.sx_GetString("TIPOLOGIA")
            Dim strDesk As String = Apollo.ApolloAPI.sx_GetString("DESK").TrimEnd
            ' Val reads only the leading number, so "12.50" gives 12.5, "12,50" gives 12 and
            ' non-numeric text gives 0.
            Dim dImporto As Double = Val(Apollo.ApolloAPI.sx_GetString("IMPORTO"))
            Dim sGiorni As String = Apollo.ApolloAPI.sx_GetString("GIORNI").Trim

            ' Rows of any other type are still skipped past, so the loop always reaches the end of
            ' the cursor.
            If tipologia.Contains("SOCIALE Full Net") Then
               Dim oAbb As New Mod_VARIE_ETS.clsAbbonamenti
               oAbb.dImporto = dImporto
               oAbb.sGiorni = sGiorni
               oAbb.strCodice = strCodice
               oAbb.strDesk = strDesk

               lListaAbbonamenti.Add(oAbb)

               cmbTipologia.Items.Add(strCodice & " " & strDesk)
               cmbTipologiaFiltro.Items.Add(strCodice & " " & strDesk)
            End If
            Apollo.ApolloAPI.sx_Skip(1)
         Loop
         Call Apollo.ApolloAPI.sx_Close()
      End If

      ' This runs after the combos are filled, so any reset of their selection sees the full item
      ' lists.
      ResetForm()
      SetGriglia()


   End Sub

   Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
      ' The type name is matched case-insensitively as a substring, so any control type whose name
      ' contains "mrtextbox" qualifies. Suppressing the key press stops Enter from reaching the
      ' field, and the sent Tab moves focus to the next control.
      If e.KeyCode = Keys.Return And Me.ActiveControl.GetType().Name.ToLower().Contains("mrtextbox") Then
         e.SuppressKeyPress = True
         SendKeys.Send("{TAB}")
      End If
   End Sub
End Class
End Namespace
