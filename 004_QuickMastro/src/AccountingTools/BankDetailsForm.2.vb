' Declares the controls of a Windows Forms form as Public WithEvents fields: labels, a group box,
' a panel, a tab page, check boxes and mrTextbox inputs. Each field is Nothing until an instance
' is assigned. Because of WithEvents, any event procedure bound to a field with a Handles clause
' follows whatever object the field holds at the time.
Namespace AccountingTools
Partial Class BankDetailsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The order of these declarations sets neither screen position nor drawing order. Those come
	''' from each control's properties and from the order in which it is added to a container's
	''' Controls collection.
	''' </summary>
	Public WithEvents Label822 As System.Windows.Forms.Label
	Public WithEvents _Label8_102 As System.Windows.Forms.Label
	Public WithEvents _Label8_73 As System.Windows.Forms.Label
	Public WithEvents _Label8_72 As System.Windows.Forms.Label
	Public WithEvents _Label8_70 As System.Windows.Forms.Label
	Public WithEvents _Label8_69 As System.Windows.Forms.Label
	Public WithEvents _Label8_68 As System.Windows.Forms.Label
	Public WithEvents _Label8_67 As System.Windows.Forms.Label
	Public WithEvents _Label8_63 As System.Windows.Forms.Label
	Public WithEvents _Label8_62 As System.Windows.Forms.Label
	Public WithEvents _Label8_60 As System.Windows.Forms.Label
	Public WithEvents _Label8_55 As System.Windows.Forms.Label
	Public WithEvents _Label8_54 As System.Windows.Forms.Label
	Public WithEvents _Label8_5 As System.Windows.Forms.Label
	Public WithEvents _Label8_4 As System.Windows.Forms.Label
	Public WithEvents _Label8_3 As System.Windows.Forms.Label
	Public WithEvents _Label8_0 As System.Windows.Forms.Label
	Public WithEvents _Label8_1 As System.Windows.Forms.Label
	Public WithEvents _Label8_16 As System.Windows.Forms.Label
	Public WithEvents _Label8_15 As System.Windows.Forms.Label
	Public WithEvents _Label8_6 As System.Windows.Forms.Label
	Public WithEvents _Label8_32 As System.Windows.Forms.Label
	Public WithEvents _Label8_33 As System.Windows.Forms.Label
	Public WithEvents _Label8_34 As System.Windows.Forms.Label
	Public WithEvents _Label8_35 As System.Windows.Forms.Label
	Public WithEvents _Label8_42 As System.Windows.Forms.Label
	''' <summary>
	''' Frame3 is a GroupBox and FrameAna a Panel. Both can hold child controls, so hiding or
	''' disabling either one also affects everything it contains.
	''' </summary>
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	''' <summary>
	''' These fields are Public, so code outside the form can read or replace them. Replacing a
	''' field moves its handlers to the new object but leaves the old control in its container.
	''' </summary>
	Public WithEvents txtDenominazione As mrTextbox.mrTextbox
	Public WithEvents txtSigla As mrTextbox.mrTextbox
	Public WithEvents txtInizioAnno As mrTextbox.mrTextbox
	Public WithEvents txtFineAnno As mrTextbox.mrTextbox
	Public WithEvents txtNomeDenominazione As mrTextbox.mrTextbox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents _Label8_65 As System.Windows.Forms.Label
	Public WithEvents _Label8_64 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents FrameAna As System.Windows.Forms.Panel
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	''' <summary>
	''' Nothing in these declarations makes the check boxes mutually exclusive as radio buttons
	''' would be, so each Checked state is independent.
	''' </summary>
	Public WithEvents chkRegForfetarioAge As System.Windows.Forms.CheckBox
	Public WithEvents chkRegAgenzieViaggio As System.Windows.Forms.CheckBox
	Public WithEvents chkRegMargGlob As System.Windows.Forms.CheckBox
	Public WithEvents chkRegMargForf As System.Windows.Forms.CheckBox
	Public WithEvents chkRegMargAnalit As System.Windows.Forms.CheckBox
	Public WithEvents txtAliqRegViaggi As mrTextbox.mrTextbox
	Public WithEvents txtAliqRegViaggi2 As mrTextbox.mrTextbox
	Public WithEvents txtDataAgViaggi1 As mrTextbox.mrTextbox
	Public WithEvents LabelRegviaggi As System.Windows.Forms.Label
	Public WithEvents Label74Ter As System.Windows.Forms.Label
#End Region 
End Class
End Namespace
