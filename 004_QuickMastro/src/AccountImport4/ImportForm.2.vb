' Sets up and validates the partial account-import form. The constructor fills the customer ledger
' combo from one table and reads two decimal-count settings from another. ValidateFilePaths marks
' each source path with an OK or error icon, checking either the JSON path or the three file paths
' depending on _isApplyingSettings. LoadRegistrySettings copies one register's settings into form
' fields from two rows picked by the register combo. Each table is opened through BatchRunner,
' read with sx_ calls and closed with sx_Close before the next one is opened.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ControlTheming
Imports Data
Imports SessionState

Namespace AccountImport4
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents imageJSONOK As System.Windows.Forms.PictureBox
    Public WithEvents txtPercorsoJSON As mrTextbox.mrTextbox
    Public WithEvents cmdPercorsoJSON As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents imageJSONError As System.Windows.Forms.PictureBox
    Public WithEvents chkSoloArtInOrdini_JSON As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoraMsgEsistenti_JSON As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoraVariazDenomiazione_JSON As System.Windows.Forms.CheckBox
    Public WithEvents chkAggiornaConti_JSON As System.Windows.Forms.CheckBox
    Public WithEvents chkNumerazioneOrdini_JSON As System.Windows.Forms.CheckBox
    Public WithEvents cmdImport_JSON As System.Windows.Forms.Button
    Public WithEvents cmbRegistro_JSON As ComboBox
    Public WithEvents chkAggiornaArticoli_JSON As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cmbMastroCliente As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents btnJSON As System.Windows.Forms.Button
    Public WithEvents chkInvertiColli As CheckBox
    Public WithEvents txtNumDecimali As mrTextbox.mrTextbox
    Public WithEvents txtNumDecimali_QTY As mrTextbox.mrTextbox
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents _Label8_32 As System.Windows.Forms.Label
    Public WithEvents chkRicercaClientiNeiMastri As CheckBox


    ''' <summary>
    ''' Each slot array declared with bound 300 has 301 elements, indexes 0 to 300.
    ''' </summary>
    Dim _articleCodes(300) As String
    Dim _codeSlots(300) As String
    Dim _priceSlots(300) As String
    Dim _quantitySlots(300) As String
    Dim _discounts(300) As String
    Dim _noteSlots(300) As String
    Dim _coefficientSlots(300) As String
    Dim _blockIndex As Integer, _lastOrderNumber As String = "", _registerHeaderText As String = "", _headerField1 As String = "", _headerField2 As String = ""
    Dim _barcodeSlots(300) As String
    Dim _categorySlots(300) As String

    ''' <summary>
    ''' When True, ValidateFilePaths checks only the JSON path and skips the three file paths.
    ''' </summary>
    Dim _isApplyingSettings As Boolean = False

    Dim _lineTotals(300) As Object
    Dim _articleNames(300) As Object
    Dim _extraSlots(300) As String


    Dim _extraText1 As String = ""
    Dim _extraText2 As String = ""

    Dim _city As String = ""
    Dim _referenceCode As String = ""
    Dim _savedText23 As String = ""
    Dim _savedText24 As String = ""
    Dim _savedText25 As String = ""

    Public Sub New()
        InitializeComponent()

        AppHelpers.StyleStatusBar(StatusBar1)

        cmbMastroCliente.Items.Clear()

        BatchRunner.OpenReportOutputTextTable("", True)

        ' Rows are read from the first one, stepping with sx_Skip(1) until sx_Eof() stops
        ' returning 0.
        sx_GoTop()

        Do While sx_Eof() = 0
            Dim xCod As String = sx_GetString(1)
            Dim xDescriz As String = sx_GetString(2).Trim()
            Dim xCat As String = sx_GetString(3)

            ' Only rows whose third field is exactly "C" are listed, and the comparison is
            ' case-sensitive.
            If xCat = "C" Then
                ' Mid over the description plus 30 spaces pads or cuts it to exactly 30
                ' characters, so the columns line up. Code "C01" with description "Rossi" gives
                ' "C01", two spaces, "Rossi" plus 25 spaces, two spaces, then "C".
                cmbMastroCliente.Items.Add(xCod & Space(2) & Mid(xDescriz & Space(30), 1, 30) & Space(2) & xCat)
            End If

            sx_Skip(1)
        Loop

        sx_Close()

        ' The checkbox is checked only when BatchNote is exactly "S". Any other value leaves it
        ' unchecked.
        If AppState.BatchNote = "S" Then
            chkInvertiColli.CheckState = CheckState.Checked
        Else
            chkInvertiColli.CheckState = CheckState.Unchecked
        End If

        BatchRunner.OpenReportExtraColumnAGTable("", True)


        ' The integers are put into the text boxes through implicit conversion to text.
        txtNumDecimali.Text = sx_GetInteger(291)
        txtNumDecimali_QTY.Text = sx_GetInteger(261)

        sx_Close()


        ' The first ledger is preselected. With no matching rows the combo is left with no
        ' selection.
        If cmbMastroCliente.Items.Count > 0 Then
            cmbMastroCliente.SelectedIndex = 0
        End If

    End Sub


    Private Sub ResizeToScreen()
        ' For a 1920×1080 screen the form gets width 1880, which the cap below cuts to 1600, and
        ' height 980.
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        Dim R As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()

    End Sub

    Private Function ValidateFilePaths() As Boolean
        Dim isValid As Boolean

        ' The result starts True and any failed check clears it. Checking continues after a
        ' failure so that every icon is updated.
        isValid = True

        If _isApplyingSettings = True Then
            If System.IO.File.Exists(txtPercorsoJSON.Text) Then
                imageJSONOK.Visible = True
                imageJSONError.Visible = False
                isValid = True
            Else
                isValid = False
                imageJSONError.Visible = True
                imageJSONOK.Visible = False
            End If

        Else
            If Dir(txtPercorsoConti.Text, vbNormal) <> "" Then
                imageContiOK.Visible = True
                imageContiError.Visible = False
            Else
                isValid = False
                imageContiError.Visible = True
                imageContiOK.Visible = False
            End If


            If Dir(txtPercorsoOrdini.Text, vbNormal) <> "" Then
                ImageOrdiniOK.Visible = True
                imageOrdiniError.Visible = False
            Else
                isValid = False
                imageOrdiniError.Visible = True
                ImageOrdiniOK.Visible = False
            End If


            ' The articles path must also be non-blank after trimming. `And` evaluates both sides,
            ' so Dir is called even when the text is blank.
            If Dir(txtPercorsoArticoli.Text, vbNormal) <> "" And Trim(txtPercorsoArticoli.Text) <> "" Then
                ImageArticoliOK.Visible = True
                ImageArticoliError.Visible = False
            Else
                isValid = False
                ImageArticoliError.Visible = True
                ImageArticoliOK.Visible = False
            End If

        End If

        Return isValid
    End Function

    Private Sub LoadRegistrySettings()

        BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' The selected item's text is turned into a number with Val. For item "3", field 85 is
        ' read from row 11, then the flags below are read from row 3. A selection must exist,
        ' because Items.Item(-1) throws.
        sx_Go(8 + Val(cmbRegistro.Items.Item(cmbRegistro.SelectedIndex).ToString))

        _registerHeaderText = sx_GetString(85)

        sx_Go(Val(cmbRegistro.Items.Item(cmbRegistro.SelectedIndex).ToString))

        ' Each flag field holding "S" becomes 1 and any other value becomes 0.
        If sx_GetString(91) = "S" Then
            _savedInt8 = 1
        Else
            _savedInt8 = 0
        End If

        If sx_GetString(93) = "S" Then
            _savedInt7 = 1
        Else
            _savedInt7 = 0
        End If

        If sx_GetString(95) = "S" Then
            _savedInt9 = 1
        Else
            _savedInt9 = 0
        End If

        If sx_GetString(97) = "S" Then
            _savedInt6 = 1
        Else
            _savedInt6 = 0
        End If


        If sx_GetString(99) = "S" Then
            _savedInt10 = 1
        Else
            _savedInt10 = 0
        End If


        If sx_GetString(101) = "S" Then
            _savedShort1 = 1
        Else
            _savedShort1 = 0
        End If

        _savedDecimal8 = sx_GetDouble(103)
        _savedDecimal7 = sx_GetDouble(105)
        _savedDecimal9 = sx_GetDouble(107)
        _savedDecimal10 = sx_GetDouble(49)


        _savedText15 = sx_GetString(113)
        _savedText16 = sx_GetString(115)
        _savedText14 = sx_GetString(117)
        _savedText17 = sx_GetString(119)

        ' Only this text field is trimmed. The four read just above keep any padding.
        _savedText18 = sx_GetString(123).Trim()

        _savedDecimal11 = sx_GetDouble(167)
        _savedDecimal12 = sx_GetDouble(169)
        _savedDecimal13 = sx_GetDouble(171)

        ' Closing here releases the table before another BatchRunner open.
        sx_Close()

    End Sub


End Class
End Namespace
