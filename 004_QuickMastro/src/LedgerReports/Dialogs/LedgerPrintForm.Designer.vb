Namespace LedgerReports.Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerPrintForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents chkSoloTotali As System.Windows.Forms.CheckBox
	Public WithEvents comboMastroEnd As System.Windows.Forms.ComboBox
	Public WithEvents comboMastroStart As System.Windows.Forms.ComboBox
	Public WithEvents cTipoDoc As System.Windows.Forms.ComboBox
	Public WithEvents chkProtIVA As System.Windows.Forms.CheckBox
	Public WithEvents chkContropartite As System.Windows.Forms.CheckBox
	Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
	Public WithEvents chkProgressivo As System.Windows.Forms.CheckBox
	Public WithEvents chkAlfabetico As System.Windows.Forms.CheckBox
	Public WithEvents chkNewPage As System.Windows.Forms.CheckBox
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdVideo As System.Windows.Forms.Button
	Public WithEvents chkSaldiZero As System.Windows.Forms.CheckBox
	Public WithEvents chkSaldoApertura As System.Windows.Forms.CheckBox
	Public WithEvents chkNumOp As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents txtNumPag As mrTextbox.mrTextbox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerPrintForm))
		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdVideo = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.chkNumPage = New System.Windows.Forms.CheckBox()
		Me.chkNumOp = New System.Windows.Forms.CheckBox()
		Me.chkSoloTotali = New System.Windows.Forms.CheckBox()
		Me.comboMastroEnd = New System.Windows.Forms.ComboBox()
		Me.comboMastroStart = New System.Windows.Forms.ComboBox()
		Me.cTipoDoc = New System.Windows.Forms.ComboBox()
		Me.chkProtIVA = New System.Windows.Forms.CheckBox()
		Me.chkContropartite = New System.Windows.Forms.CheckBox()
		Me.chkProgressivo = New System.Windows.Forms.CheckBox()
		Me.chkAlfabetico = New System.Windows.Forms.CheckBox()
		Me.chkNewPage = New System.Windows.Forms.CheckBox()
		Me.chkSaldiZero = New System.Windows.Forms.CheckBox()
		Me.chkSaldoApertura = New System.Windows.Forms.CheckBox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.txtNumPag = New mrTextbox.mrTextbox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Frame1.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
		Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdPrint.Location = New System.Drawing.Point(329, 298)
		Me.cmdPrint.Margin = New System.Windows.Forms.Padding(1)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(87, 42)
		Me.cmdPrint.TabIndex = 5
		Me.cmdPrint.Text = "Stampa"
		Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Eseguo il Print dei movimenti selezionati")
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCancel.Location = New System.Drawing.Point(227, 298)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(1)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 42)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "Chiudi"
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HelpToolTip.SetToolTip(Me.cmdCancel, "Eseguo il Print dei movimenti selezionati")
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdVideo
		'
		Me.cmdVideo.BackColor = System.Drawing.Color.White
		Me.cmdVideo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdVideo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmdVideo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdVideo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdVideo.Image = CType(resources.GetObject("cmdVideo.Image"), System.Drawing.Image)
		Me.cmdVideo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdVideo.Location = New System.Drawing.Point(429, 298)
		Me.cmdVideo.Margin = New System.Windows.Forms.Padding(1)
		Me.cmdVideo.Name = "cmdVideo"
		Me.cmdVideo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdVideo.Size = New System.Drawing.Size(77, 42)
		Me.cmdVideo.TabIndex = 4
		Me.cmdVideo.Text = "Video"
		Me.cmdVideo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdVideo.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.chkNumPage)
		Me.Frame1.Controls.Add(Me.chkNumOp)
		Me.Frame1.Controls.Add(Me.chkSoloTotali)
		Me.Frame1.Controls.Add(Me.comboMastroEnd)
		Me.Frame1.Controls.Add(Me.comboMastroStart)
		Me.Frame1.Controls.Add(Me.cTipoDoc)
		Me.Frame1.Controls.Add(Me.chkProtIVA)
		Me.Frame1.Controls.Add(Me.chkContropartite)
		Me.Frame1.Controls.Add(Me.chkProgressivo)
		Me.Frame1.Controls.Add(Me.chkAlfabetico)
		Me.Frame1.Controls.Add(Me.chkNewPage)
		Me.Frame1.Controls.Add(Me.chkSaldiZero)
		Me.Frame1.Controls.Add(Me.chkSaldoApertura)
		Me.Frame1.Controls.Add(Me.mskData2)
		Me.Frame1.Controls.Add(Me.mskData1)
		Me.Frame1.Controls.Add(Me.txtNumPag)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(3, 0)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(1)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(508, 291)
		Me.Frame1.TabIndex = 9
		Me.Frame1.TabStop = False
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(238, 20)
		Me.Label7.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(22, 15)
		Me.Label7.TabIndex = 27
		Me.Label7.Text = ":"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkNumPage
		'
		Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
		Me.chkNumPage.Checked = True
		Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumPage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNumPage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumPage.Location = New System.Drawing.Point(254, 136)
		Me.chkNumPage.Margin = New System.Windows.Forms.Padding(1)
		Me.chkNumPage.Name = "chkNumPage"
		Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumPage.Size = New System.Drawing.Size(236, 19)
		Me.chkNumPage.TabIndex = 21
		Me.chkNumPage.Text = "Numerazione continua x Pagine"
		Me.chkNumPage.UseVisualStyleBackColor = False
		'
		'chkNumOp
		'
		Me.chkNumOp.BackColor = System.Drawing.Color.Transparent
		Me.chkNumOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNumOp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNumOp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNumOp.Location = New System.Drawing.Point(6, 136)
		Me.chkNumOp.Margin = New System.Windows.Forms.Padding(1)
		Me.chkNumOp.Name = "chkNumOp"
		Me.chkNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNumOp.Size = New System.Drawing.Size(238, 18)
		Me.chkNumOp.TabIndex = 8
		Me.chkNumOp.Text = "Mostra numerazione registrazione"
		Me.chkNumOp.UseVisualStyleBackColor = False
		'
		'chkSoloTotali
		'
		Me.chkSoloTotali.BackColor = System.Drawing.Color.Transparent
		Me.chkSoloTotali.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSoloTotali.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSoloTotali.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkSoloTotali.Location = New System.Drawing.Point(254, 157)
		Me.chkSoloTotali.Margin = New System.Windows.Forms.Padding(1)
		Me.chkSoloTotali.Name = "chkSoloTotali"
		Me.chkSoloTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSoloTotali.Size = New System.Drawing.Size(192, 18)
		Me.chkSoloTotali.TabIndex = 26
		Me.chkSoloTotali.Text = "Mostra solo il totale dei conti"
		Me.chkSoloTotali.UseVisualStyleBackColor = False
		'
		'comboMastroEnd
		'
		Me.comboMastroEnd.BackColor = System.Drawing.Color.White
		Me.comboMastroEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.comboMastroEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboMastroEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.comboMastroEnd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboMastroEnd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.comboMastroEnd.Location = New System.Drawing.Point(176, 76)
		Me.comboMastroEnd.Margin = New System.Windows.Forms.Padding(1)
		Me.comboMastroEnd.Name = "comboMastroEnd"
		Me.comboMastroEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comboMastroEnd.Size = New System.Drawing.Size(314, 22)
		Me.comboMastroEnd.TabIndex = 3
		Me.comboMastroEnd.TabStop = False
		'
		'comboMastroStart
		'
		Me.comboMastroStart.BackColor = System.Drawing.Color.White
		Me.comboMastroStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.comboMastroStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboMastroStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.comboMastroStart.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboMastroStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.comboMastroStart.Location = New System.Drawing.Point(176, 47)
		Me.comboMastroStart.Margin = New System.Windows.Forms.Padding(1)
		Me.comboMastroStart.Name = "comboMastroStart"
		Me.comboMastroStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comboMastroStart.Size = New System.Drawing.Size(314, 22)
		Me.comboMastroStart.TabIndex = 2
		Me.comboMastroStart.TabStop = False
		'
		'cTipoDoc
		'
		Me.cTipoDoc.BackColor = System.Drawing.Color.White
		Me.cTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.cTipoDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cTipoDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cTipoDoc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cTipoDoc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cTipoDoc.Location = New System.Drawing.Point(176, 106)
		Me.cTipoDoc.Margin = New System.Windows.Forms.Padding(1)
		Me.cTipoDoc.Name = "cTipoDoc"
		Me.cTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cTipoDoc.Size = New System.Drawing.Size(314, 22)
		Me.cTipoDoc.Sorted = True
		Me.cTipoDoc.TabIndex = 24
		'
		'chkProtIVA
		'
		Me.chkProtIVA.BackColor = System.Drawing.Color.Transparent
		Me.chkProtIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkProtIVA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkProtIVA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkProtIVA.Location = New System.Drawing.Point(6, 270)
		Me.chkProtIVA.Margin = New System.Windows.Forms.Padding(1)
		Me.chkProtIVA.Name = "chkProtIVA"
		Me.chkProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkProtIVA.Size = New System.Drawing.Size(236, 19)
		Me.chkProtIVA.TabIndex = 23
		Me.chkProtIVA.Text = "Stampa protocolli IVA"
		Me.chkProtIVA.UseVisualStyleBackColor = False
		'
		'chkContropartite
		'
		Me.chkContropartite.BackColor = System.Drawing.Color.Transparent
		Me.chkContropartite.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkContropartite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkContropartite.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkContropartite.Location = New System.Drawing.Point(6, 252)
		Me.chkContropartite.Margin = New System.Windows.Forms.Padding(1)
		Me.chkContropartite.Name = "chkContropartite"
		Me.chkContropartite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkContropartite.Size = New System.Drawing.Size(236, 17)
		Me.chkContropartite.TabIndex = 22
		Me.chkContropartite.Text = "Mostra contropartite"
		Me.chkContropartite.UseVisualStyleBackColor = False
		'
		'chkProgressivo
		'
		Me.chkProgressivo.BackColor = System.Drawing.Color.Transparent
		Me.chkProgressivo.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkProgressivo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkProgressivo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkProgressivo.Location = New System.Drawing.Point(6, 176)
		Me.chkProgressivo.Margin = New System.Windows.Forms.Padding(1)
		Me.chkProgressivo.Name = "chkProgressivo"
		Me.chkProgressivo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkProgressivo.Size = New System.Drawing.Size(232, 17)
		Me.chkProgressivo.TabIndex = 18
		Me.chkProgressivo.Text = "Con progressivo"
		Me.chkProgressivo.UseVisualStyleBackColor = False
		'
		'chkAlfabetico
		'
		Me.chkAlfabetico.BackColor = System.Drawing.Color.Transparent
		Me.chkAlfabetico.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAlfabetico.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAlfabetico.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkAlfabetico.Location = New System.Drawing.Point(6, 234)
		Me.chkAlfabetico.Margin = New System.Windows.Forms.Padding(1)
		Me.chkAlfabetico.Name = "chkAlfabetico"
		Me.chkAlfabetico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAlfabetico.Size = New System.Drawing.Size(239, 16)
		Me.chkAlfabetico.TabIndex = 17
		Me.chkAlfabetico.Text = "Stampa in ordine Alfabetico"
		Me.chkAlfabetico.UseVisualStyleBackColor = False
		'
		'chkNewPage
		'
		Me.chkNewPage.BackColor = System.Drawing.Color.Transparent
		Me.chkNewPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNewPage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNewPage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkNewPage.Location = New System.Drawing.Point(6, 214)
		Me.chkNewPage.Margin = New System.Windows.Forms.Padding(1)
		Me.chkNewPage.Name = "chkNewPage"
		Me.chkNewPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNewPage.Size = New System.Drawing.Size(239, 18)
		Me.chkNewPage.TabIndex = 16
		Me.chkNewPage.Text = "Nuova pagina per ogni operazione"
		Me.chkNewPage.UseVisualStyleBackColor = False
		'
		'chkSaldiZero
		'
		Me.chkSaldiZero.BackColor = System.Drawing.Color.Transparent
		Me.chkSaldiZero.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaldiZero.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSaldiZero.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkSaldiZero.Location = New System.Drawing.Point(6, 195)
		Me.chkSaldiZero.Margin = New System.Windows.Forms.Padding(1)
		Me.chkSaldiZero.Name = "chkSaldiZero"
		Me.chkSaldiZero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaldiZero.Size = New System.Drawing.Size(238, 18)
		Me.chkSaldiZero.TabIndex = 15
		Me.chkSaldiZero.Text = "Mostra anche i conti con saldi zero"
		Me.chkSaldiZero.UseVisualStyleBackColor = False
		'
		'chkSaldoApertura
		'
		Me.chkSaldoApertura.BackColor = System.Drawing.Color.Transparent
		Me.chkSaldoApertura.Checked = True
		Me.chkSaldoApertura.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSaldoApertura.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaldoApertura.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSaldoApertura.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkSaldoApertura.Location = New System.Drawing.Point(6, 157)
		Me.chkSaldoApertura.Margin = New System.Windows.Forms.Padding(1)
		Me.chkSaldoApertura.Name = "chkSaldoApertura"
		Me.chkSaldoApertura.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaldoApertura.Size = New System.Drawing.Size(239, 18)
		Me.chkSaldoApertura.TabIndex = 7
		Me.chkSaldoApertura.Text = "Stampa il saldo di Apertura"
		Me.chkSaldoApertura.UseVisualStyleBackColor = False
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = False
		Me.mskData2.AllowNegative = False
		Me.mskData2.AutoTab = False
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = True
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Cancella"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = True
		Me.mskData2.DecimalPlaces = CType(0, Long)
		Me.mskData2.DecimalSign = "."
		Me.mskData2.ErrorBeep = True
		Me.mskData2.Flash = False
		Me.mskData2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.mrDate
		Me.mskData2.IsTextToBeSelected = False
		Me.mskData2.Location = New System.Drawing.Point(262, 16)
		Me.mskData2.Margin = New System.Windows.Forms.Padding(1)
		Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = 0L
		Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = 0L
		Me.mskData2.mrAlignment = 0
		Me.mskData2.mrAppearance = 0
		Me.mskData2.mrBorderStyle = 2
		Me.mskData2.mrTextType = 2
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = False
		Me.mskData2.NumericEmptyIsNotZero = False
		Me.mskData2.Range = False
		Me.mskData2.RangeMax = 0.0R
		Me.mskData2.RangeMin = 0.0R
		Me.mskData2.ShortcutsEnabled = False
		Me.mskData2.ShowCalendar = True
		Me.mskData2.Size = New System.Drawing.Size(95, 22)
		Me.mskData2.TabIndex = 1
		Me.mskData2.Text = "  /  /    "
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriPos
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2021, 7, 19, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = False
		Me.mskData1.AllowNegative = False
		Me.mskData1.AutoTab = False
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = True
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Cancella"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = True
		Me.mskData1.DecimalPlaces = CType(0, Long)
		Me.mskData1.DecimalSign = "."
		Me.mskData1.ErrorBeep = True
		Me.mskData1.Flash = False
		Me.mskData1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.mrDate
		Me.mskData1.IsTextToBeSelected = False
		Me.mskData1.Location = New System.Drawing.Point(137, 16)
		Me.mskData1.Margin = New System.Windows.Forms.Padding(1)
		Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = 0L
		Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = 0L
		Me.mskData1.mrAlignment = 0
		Me.mskData1.mrAppearance = 0
		Me.mskData1.mrBorderStyle = 2
		Me.mskData1.mrTextType = 2
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = False
		Me.mskData1.NumericEmptyIsNotZero = False
		Me.mskData1.Range = False
		Me.mskData1.RangeMax = 0.0R
		Me.mskData1.RangeMin = 0.0R
		Me.mskData1.ShortcutsEnabled = False
		Me.mskData1.ShowCalendar = True
		Me.mskData1.Size = New System.Drawing.Size(96, 22)
		Me.mskData1.TabIndex = 0
		Me.mskData1.Text = "  /  /    "
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriPos
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2021, 7, 19, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'txtNumPag
		'
		Me.txtNumPag.AllowEmptyDateTextValue = False
		Me.txtNumPag.AllowNegative = False
		Me.txtNumPag.AutoTab = False
		Me.txtNumPag.BorderColor = System.Drawing.Color.Black
		Me.txtNumPag.BP = False
		Me.txtNumPag.CMcopy = "Copia"
		Me.txtNumPag.CMcut = "Taglia"
		Me.txtNumPag.CMdel = "Cancella"
		Me.txtNumPag.CMpaste = "Incolla"
		Me.txtNumPag.CtlEnabled = True
		Me.txtNumPag.DecimalPlaces = CType(0, Long)
		Me.txtNumPag.DecimalSign = "."
		Me.txtNumPag.ErrorBeep = False
		Me.txtNumPag.Flash = False
		Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtNumPag.IsTextToBeSelected = False
		Me.txtNumPag.Location = New System.Drawing.Point(401, 178)
		Me.txtNumPag.Margin = New System.Windows.Forms.Padding(1)
		Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumPag.MaxLength = 50
		Me.txtNumPag.MaxNumber = 0L
		Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumPag.MinNumber = 0L
		Me.txtNumPag.mrAlignment = 0
		Me.txtNumPag.mrAppearance = 0
		Me.txtNumPag.mrBorderStyle = 2
		Me.txtNumPag.mrTextType = 0
		Me.txtNumPag.Name = "txtNumPag"
		Me.txtNumPag.NegativeAllowed = False
		Me.txtNumPag.NumericEmptyIsNotZero = False
		Me.txtNumPag.Range = False
		Me.txtNumPag.RangeMax = 0.0R
		Me.txtNumPag.RangeMin = 0.0R
		Me.txtNumPag.ShortcutsEnabled = False
		Me.txtNumPag.ShowCalendar = False
		Me.txtNumPag.Size = New System.Drawing.Size(43, 20)
		Me.txtNumPag.TabIndex = 19
		Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
		Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriPos
		Me.txtNumPag.ValidCharaters = ""
		Me.txtNumPag.Value = New Date(2024, 7, 9, 17, 31, 39, 139)
		Me.txtNumPag.Visible = False
		Me.txtNumPag.WhatType = 0
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(7, 112)
		Me.Label6.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(167, 13)
		Me.Label6.TabIndex = 25
		Me.Label6.Text = "Selezione tipo documento"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(249, 182)
		Me.Label5.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(145, 14)
		Me.Label5.TabIndex = 20
		Me.Label5.Text = "Pagina di partenza"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label5.Visible = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(37, 80)
		Me.Label3.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(137, 15)
		Me.Label3.TabIndex = 14
		Me.Label3.Text = ":"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(94, 10)
		Me.Label2.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(6, 8)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = "-"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 20)
		Me.Label1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(122, 17)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Periodo"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(3, 51)
		Me.Label4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(171, 14)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "Selezione intervallo mastri:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 346)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 5, 0)
		Me.StatusBar1.Size = New System.Drawing.Size(516, 28)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 11
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 28)
		Me._StatusBar1_Panel1.Text = " "
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LedgerPrintForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Gainsboro
		Me.ClientSize = New System.Drawing.Size(516, 374)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdVideo)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 29)
		Me.Margin = New System.Windows.Forms.Padding(1)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "LedgerPrintForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Visualizzo Movimenti Mastro"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents Label7 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
