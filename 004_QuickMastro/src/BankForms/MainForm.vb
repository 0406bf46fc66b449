' Declares the layout part of the main data-entry form: buttons, check boxes, a five-page tab
' control, a status strip, many text boxes laid out as numbered rows, and VB6-compatibility text
' box arrays that let one handler serve a whole column of boxes. All control fields from the
' buttons down are declared WithEvents, so any method of the class can bind to their events with a
' Handles clause. A block of public string fields and a ready flag at the end holds form state as
' plain values with no link to the controls, so anything moving data between boxes and fields must
' copy it explicitly. Option Strict Off lets code in this class convert between strings and
' numbers implicitly and call members late-bound. For example, an Integer can be assigned the
' string "12" directly, while "abc" throws InvalidCastException at run time rather than failing to
' compile.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Imaging

Namespace BankForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	''' <summary>
	''' Public rather than Friend like the controls below, but since MainForm itself is Friend, a
	''' Public member is still reachable only from inside this assembly, so the wider modifier
	''' changes nothing for outside callers. It is not WithEvents, so its events cannot be bound
	''' with Handles; tooltip text is attached per control through SetToolTip.
	''' </summary>
	Public _toolTip As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents makes this field behave like a property: assigning a new Button to it detaches
	''' Handles-bound handlers from the old instance and attaches them to the new one, and setting
	''' it to Nothing silently drops all Handles wiring for this control.
	''' </summary>
	Friend WithEvents telematicoButton As System.Windows.Forms.Button
	Friend WithEvents ravvButton As System.Windows.Forms.Button
	''' <summary>
	''' Both check boxes raise CheckedChanged whenever Checked changes, whether by a click or by
	''' code assigning Checked, so setting either box programmatically also runs any handler bound
	''' to that event; read the new state inside the handler rather than assuming a user action.
	''' </summary>
	Friend WithEvents colorsCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents dateCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents registerButton As System.Windows.Forms.Button
	''' <summary>
	''' Click also fires from PerformClick, and from Enter or Escape if the form's AcceptButton or
	''' CancelButton is set to one of these buttons; a handler cannot tell these paths apart from a
	''' mouse click.
	''' </summary>
	Friend WithEvents printButton As System.Windows.Forms.Button
	Friend WithEvents exitButton As System.Windows.Forms.Button
	''' <summary>
	''' The header boxes, like every data box on the form, are declared as mrTextbox.mrTextbox
	''' rather than the standard TextBox, so replacing the type means every handler bound to them
	''' through Handles must still match the events the replacement raises.
	''' </summary>
	Friend WithEvents dataF24Textbox As mrTextbox.mrTextbox
	Friend WithEvents bankCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents cabTextbox As mrTextbox.mrTextbox
	Friend WithEvents nonCoincidentYearTextbox As mrTextbox.mrTextbox
	Friend WithEvents irrevocableDelegateTextbox As mrTextbox.mrTextbox
	Friend WithEvents agencyTextbox As mrTextbox.mrTextbox
	Friend WithEvents bankProvinceTextbox As mrTextbox.mrTextbox
	Friend WithEvents finalBalanceTextbox As mrTextbox.mrTextbox
	''' <summary>
	''' Caption label suffixes follow no visible order here (99, 90, 89, 88...), so a label's number
	''' tells nothing about its position or which box it captions.
	''' </summary>
	Friend WithEvents captionLabel99 As Label
	Friend WithEvents captionLabel90 As Label
	Friend WithEvents captionLabel89 As Label
	Friend WithEvents captionLabel88 As Label
	Friend WithEvents captionLabel87 As Label
	Friend WithEvents captionLabel84 As Label
	Friend WithEvents captionLabel83 As Label
	Friend WithEvents captionLabel73 As Label
	''' <summary>
	''' A GroupBox is a container: any control placed in it has coordinates relative to the box and
	''' hides or disables with it, so setting Enabled to False on the box greys out all its children
	''' at once.
	''' </summary>
	Friend WithEvents frame1GroupBox As GroupBox
	''' <summary>
	''' The tax grid is declared column by column as six fields each, suffixed 0 to 5 (taxCode,
	''' rate, year, debit, credit), so row n is the set of boxes sharing suffix n; adding a seventh
	''' row means a new field in each of the five columns with the suffixes kept aligned.
	''' </summary>
	Friend WithEvents taxCode0Textbox As mrTextbox.mrTextbox
	Friend WithEvents taxCode1Textbox As mrTextbox.mrTextbox
	Friend WithEvents taxCode2Textbox As mrTextbox.mrTextbox
	Friend WithEvents taxCode3Textbox As mrTextbox.mrTextbox
	Friend WithEvents taxCode4Textbox As mrTextbox.mrTextbox
	Friend WithEvents taxCode5Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate0Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate1Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate2Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate3Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate4Textbox As mrTextbox.mrTextbox
	Friend WithEvents rate5Textbox As mrTextbox.mrTextbox
	Friend WithEvents year0Textbox As mrTextbox.mrTextbox
	Friend WithEvents year1Textbox As mrTextbox.mrTextbox
	Friend WithEvents year2Textbox As mrTextbox.mrTextbox
	Friend WithEvents year3Textbox As mrTextbox.mrTextbox
	Friend WithEvents year4Textbox As mrTextbox.mrTextbox
	Friend WithEvents year5Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit4Textbox As mrTextbox.mrTextbox
	Friend WithEvents debit5Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit4Textbox As mrTextbox.mrTextbox
	Friend WithEvents credit5Textbox As mrTextbox.mrTextbox
	''' <summary>
	''' These single boxes follow the grid: a treasury balance, the totals lettered A and B, and two
	''' treasury code boxes; they carry no row suffix and are addressed only by name.
	''' </summary>
	Friend WithEvents treasuryBalanceTextbox As mrTextbox.mrTextbox
	Friend WithEvents totalATextbox As mrTextbox.mrTextbox
	Friend WithEvents totalBTextbox As mrTextbox.mrTextbox
	Friend WithEvents treasuryOfficeCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents treasuryActCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents captionLabel2 As Label
	Friend WithEvents captionLabel14 As Label
	Friend WithEvents captionLabel15 As Label
	Friend WithEvents captionLabel16 As Label
	Friend WithEvents captionLabel17 As Label
	Friend WithEvents captionLabel19 As Label
	Friend WithEvents captionLabel18 As Label
	Friend WithEvents captionLabel20 As Label
	Friend WithEvents captionLabel26 As Label
	Friend WithEvents captionLabel27 As Label
	''' <summary>
	''' Field declaration order has no effect on screen: which page a control appears on depends on
	''' which Controls collection it is added to, and tab order on each control's TabIndex.
	''' </summary>
	Friend WithEvents tabPage0 As TabPage
	''' <summary>
	''' The inps block has four rows, suffixes 0 to 3, across debit, credit, registration, seat,
	''' contribution, from and to columns, plus totals D and C and a balance box that have no
	''' suffix.
	''' </summary>
	Friend WithEvents inpsDebit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsCredit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsDebit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsDebit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsDebit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsCredit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsCredit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsCredit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTotalDTextbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTotalCTextbox As mrTextbox.mrTextbox
	Friend WithEvents inpsBalanceTextbox As mrTextbox.mrTextbox
	Friend WithEvents inpsRegistration0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsFrom0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsFrom1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsFrom2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsFrom3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTo0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTo1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTo2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsTo3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsRegistration1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsRegistration2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsRegistration3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsSeat0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsSeat1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsSeat2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsSeat3Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsContribution0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsContribution1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsContribution2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inpsContribution3Textbox As mrTextbox.mrTextbox
	Friend WithEvents captionLabel78 As Label
	Friend WithEvents captionLabel77 As Label
	Friend WithEvents captionLabel21 As Label
	Friend WithEvents captionLabel23 As Label
	Friend WithEvents captionLabel24 As Label
	Friend WithEvents captionLabel28 As Label
	Friend WithEvents captionLabel29 As Label
	Friend WithEvents captionLabel30 As Label
	Friend WithEvents captionLabel31 As Label
	Friend WithEvents captionLabel32 As Label
	Friend WithEvents captionLabel25 As Label
	Friend WithEvents tabPage1 As TabPage
	''' <summary>
	''' The regioni set has four rows (0 to 3) over debit, credit, code, tax, deferral and year,
	''' with totals E and F and its own balance box.
	''' </summary>
	Friend WithEvents entiBalanceTextbox As mrTextbox.mrTextbox
	Friend WithEvents regioniBalanceTextbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDebit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCredit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTotalFTextbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTotalETextbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDebit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDebit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDebit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCredit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCredit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCredit3Textbox As mrTextbox.mrTextbox
	''' <summary>
	''' The enti set also has four rows but eleven columns: debit, credit, year, deferral, tax,
	''' code, property count, balance, advance, unchanged property and recovery, with totals G and H
	''' and a separate balance box.
	''' </summary>
	Friend WithEvents entiDebit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCredit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDebit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDebit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCredit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCredit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiTotalGTextbox As mrTextbox.mrTextbox
	Friend WithEvents entiTotalHTextbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCode0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCode1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCode2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniCode3Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTax0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTax1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTax2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniTax3Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDeferral0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDeferral1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDeferral2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniDeferral3Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniYear0Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniYear1Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniYear2Textbox As mrTextbox.mrTextbox
	Friend WithEvents regioniYear3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiYear0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiYear1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiYear2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDeferral0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDeferral1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDeferral2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiTax0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiTax1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiTax2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCode0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCode1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCode2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiRecovery0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiUnchangedProperty0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiAdvance0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiBalance0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiPropertyCount0Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiPropertyCount1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiPropertyCount2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiBalance1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiBalance2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiAdvance1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiAdvance2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiUnchangedProperty1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiUnchangedProperty2Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiRecovery1Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiRecovery2Textbox As mrTextbox.mrTextbox
	''' <summary>
	''' This deduction box sits between the enti rows 0 to 2 and the row 3 fields declared after it;
	''' it has no row suffix, so a per-row loop over the enti columns has to treat it separately.
	''' </summary>
	Friend WithEvents iciDeductionTextbox As mrTextbox.mrTextbox
	Friend WithEvents entiDebit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCredit3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiYear3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiDeferral3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiTax3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiCode3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiPropertyCount3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiBalance3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiAdvance3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiUnchangedProperty3Textbox As mrTextbox.mrTextbox
	Friend WithEvents entiRecovery3Textbox As mrTextbox.mrTextbox
	Friend WithEvents captionLabel91 As Label
	Friend WithEvents captionLabel82 As Label
	Friend WithEvents captionLabel81 As Label
	Friend WithEvents captionLabel80 As Label
	Friend WithEvents captionLabel79 As Label
	Friend WithEvents captionLabel76 As Label
	Friend WithEvents captionLabel33 As Label
	Friend WithEvents captionLabel34 As Label
	Friend WithEvents captionLabel35 As Label
	Friend WithEvents captionLabel36 As Label
	Friend WithEvents captionLabel37 As Label
	Friend WithEvents captionLabel38 As Label
	Friend WithEvents captionLabel39 As Label
	Friend WithEvents captionLabel40 As Label
	Friend WithEvents captionLabel41 As Label
	Friend WithEvents captionLabel42 As Label
	Friend WithEvents captionLabel43 As Label
	Friend WithEvents captionLabel44 As Label
	Friend WithEvents captionLabel45 As Label
	Friend WithEvents captionLabel46 As Label
	Friend WithEvents captionLabel47 As Label
	Friend WithEvents captionLabel48 As Label
	Friend WithEvents captionLabel49 As Label
	Friend WithEvents captionLabel50 As Label
	Friend WithEvents captionLabel51 As Label
	Friend WithEvents captionLabel52 As Label
	Friend WithEvents tabPage2 As TabPage
	Friend WithEvents otherBalanceMNTextbox As mrTextbox.mrTextbox
	Friend WithEvents inailBalanceILTextbox As mrTextbox.mrTextbox
	Friend WithEvents otherFrom0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherTo0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherFrom1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherTo1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCode0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCode1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCode2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailNumber0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailNumber1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailNumber2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCC0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCC1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCC2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReason0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReason1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReason2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReference0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReference1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailReference2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailDebit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCredit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailDebit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailDebit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCredit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailCredit2Textbox As mrTextbox.mrTextbox
	Friend WithEvents inailTotalITextbox As mrTextbox.mrTextbox
	Friend WithEvents inailTotalLTextbox As mrTextbox.mrTextbox
	Friend WithEvents otherTotalMTextbox As mrTextbox.mrTextbox
	Friend WithEvents otherTotalNTextbox As mrTextbox.mrTextbox
	Friend WithEvents otherDebit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherCredit0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherDebit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherCredit1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherPosition0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherContribution0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherCode0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherEntity0Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherEntity1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherCode1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherContribution1Textbox As mrTextbox.mrTextbox
	Friend WithEvents otherPosition1Textbox As mrTextbox.mrTextbox
	Friend WithEvents captionLabel71 As Label
	Friend WithEvents captionLabel22 As Label
	Friend WithEvents captionLabel11 As Label
	Friend WithEvents captionLabel53 As Label
	Friend WithEvents captionLabel54 As Label
	Friend WithEvents captionLabel55 As Label
	Friend WithEvents captionLabel56 As Label
	Friend WithEvents captionLabel57 As Label
	Friend WithEvents captionLabel58 As Label
	Friend WithEvents captionLabel59 As Label
	Friend WithEvents captionLabel60 As Label
	Friend WithEvents captionLabel61 As Label
	Friend WithEvents captionLabel62 As Label
	Friend WithEvents captionLabel63 As Label
	Friend WithEvents captionLabel64 As Label
	Friend WithEvents captionLabel65 As Label
	Friend WithEvents captionLabel66 As Label
	Friend WithEvents captionLabel67 As Label
	Friend WithEvents captionLabel68 As Label
	Friend WithEvents captionLabel69 As Label
	Friend WithEvents captionLabel70 As Label
	Friend WithEvents captionLabel74 As Label
	Friend WithEvents captionLabel75 As Label
	Friend WithEvents tabPage3 As TabPage
	Friend WithEvents captionLabel13 As Label
	Friend WithEvents captionLabel12 As Label
	Friend WithEvents captionLabel10 As Label
	Friend WithEvents captionLabel1 As Label
	Friend WithEvents captionLabel7 As Label
	Friend WithEvents captionLabel6 As Label
	Friend WithEvents captionLabel5 As Label
	Friend WithEvents captionLabel4 As Label
	Friend WithEvents captionLabel3 As Label
	Friend WithEvents captionLabel72 As Label
	Friend WithEvents captionLabel8 As Label
	Friend WithEvents captionLabel9 As Label
	Friend WithEvents captionLabel85 As Label
	Friend WithEvents captionLabel86 As Label
	''' <summary>
	''' Personal and tax-domicile boxes are single fields with no row index; the similarly named
	''' strings near the end of the class, such as FirstName and BirthDate, are separate storage, so
	''' typing into a box does not change them by itself.
	''' </summary>
	Friend WithEvents identificationCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents heirTaxCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents taxProvinceTextbox As mrTextbox.mrTextbox
	Friend WithEvents sexTextbox As mrTextbox.mrTextbox
	Friend WithEvents birthProvinceTextbox As mrTextbox.mrTextbox
	Friend WithEvents surnameTextbox As mrTextbox.mrTextbox
	Friend WithEvents firstNameTextbox As mrTextbox.mrTextbox
	Friend WithEvents birthTownTextbox As mrTextbox.mrTextbox
	Friend WithEvents birthDateTextbox As mrTextbox.mrTextbox
	Friend WithEvents taxTownTextbox As mrTextbox.mrTextbox
	Friend WithEvents taxStreetTextbox As mrTextbox.mrTextbox
	Friend WithEvents taxCodeTextbox As mrTextbox.mrTextbox
	Friend WithEvents tabPage4 As TabPage
	''' <summary>
	''' Pages are addressed by their position in mainTabControl.TabPages, which follows the order
	''' they were added, not the digit in tabPage0 to tabPage4; SelectedIndex 2 means the third page
	''' in that collection, whichever field holds it.
	''' </summary>
	Friend WithEvents mainTabControl As TabControl
	''' <summary>
	''' A StatusStrip lays out its items in Items order, so the panel numbers say nothing about
	''' on-screen position; each panel shows only its own Text.
	''' </summary>
	Friend WithEvents statusPanel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusPanel2 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusPanel3 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusPanel4 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusPanel5 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusPanel6 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents statusBar As StatusStrip
	''' <summary>
	''' TextBoxArray, from the VB6 compatibility library, groups separate boxes under integer
	''' indexes so one handler can serve them all: the handler receives the raising box as sender,
	''' and GetIndex(sender) returns its index, e.g. an event from the box at index 3 yields 3,
	''' which can then pick the matching box in a parallel array.
	''' </summary>
	Friend WithEvents otherBoxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherFromArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsToArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsContributionArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsFromArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsRegistrationArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsSeatArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	''' <summary>
	''' These two label groups use the LabelCollection type rather than the VB6 compatibility arrays
	''' used for the text boxes, so their indexing follows that type's own members.
	''' </summary>
	Friend WithEvents captionLabelControl66 As FormControls.ControlCollections.LabelCollection
	Friend WithEvents captionLabelControl99 As FormControls.ControlCollections.LabelCollection
	Friend WithEvents otherCodeArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherContributionArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherCreditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherDebitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherEntityArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents otherPositionArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiAdvanceArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiYearArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiCodeArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiCreditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiDebitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiUnchangedPropertyArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiPropertyCountArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiDeferralArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiRecoveryArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiBalanceArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents entiTaxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailCCArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailReasonArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailCodeArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailCreditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailDebitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailNumberArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inailReferenceArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsCreditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents inpsDebitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	''' <summary>
	''' regioniAnnoBox and codTribBox do not follow the Array suffix of their neighbours; code
	''' looking up an array for a column must use these names as they stand.
	''' </summary>
	Friend WithEvents regioniAnnoBox As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents regioniCodeArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents regioniCreditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents regioniDebitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents regioniDeferralArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents regioniTaxArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents yearArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents codTribBox As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents creditArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents debitArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents rateArray As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Friend WithEvents captionLabel92 As Label

#Region "Fields"

#Region "FieldsDocument"

	''' <summary>
	''' IsReady starts False, as every Boolean field does, until some code assigns True.
	''' </summary>
	Public IsReady As Boolean
	''' <summary>
	''' LookupKey, like every String field below, starts as Nothing rather than an empty string;
	''' VB's = operator and Len treat Nothing as empty, but calling a method on it, such as
	''' LookupKey.Trim(), throws NullReferenceException.
	''' </summary>
	Public LookupKey As String

#Region "FieldsLists"

#End Region

#Region "FieldsInfo"

	''' <summary>
	''' The numbered _textValue fields are public plain strings with no property wrapper, so any
	''' code in the assembly can read or overwrite them with no notification and no validation;
	''' their names give no hint of content, so trace each one's readers and writers before
	''' repurposing it.
	''' </summary>
	Public _textValue02 As String
	Public _textValue03 As String
	Public _textValue04 As String
	Public _textValue05 As String

#End Region

#Region "FieldsInfoLists"

	''' <summary>
	''' These fields behave exactly like the previous four; region names only group lines in the
	''' editor and have no effect on compilation or access.
	''' </summary>
	Public _textValue06 As String
	Public _textValue07 As String
	Public _textValue08 As String
	Public _textValue09 As String

#End Region

#Region "FieldsControls"

	''' <summary>
	''' The #Region blocks nest here (Fields, FieldsDocument, FieldsControls), and each needs a
	''' matching #End Region in order; the three closing lines at the end of the class close
	''' FieldsControls, FieldsDocument and Fields in that order.
	''' </summary>
	Public _textValue10 As String
	Public _textValue11 As String
	Public _textValue12 As String
	Public _textValue13 As String
	Public _textValue14 As String
	Public _textValue15 As String
	Public _textValue16 As String
	Public _textValue17 As String
	Public _textValue18 As String
	Public _textValue19 As String
	Public _textValue20 As String
	Public _textValue21 As String
	Public _textValue22 As String
	Public _textValue23 As String
	Public _textValue24 As String
	Public _textValue25 As String
	Public _textValue26 As String
	''' <summary>
	''' Named strings sit in the middle of the numbered run, which jumps from _textValue26 to
	''' _textValue38 and skips 39 where Comment appears, so the numbers are not a count of fields.
	''' </summary>
	Public AltText As String
	Public FirstName As String
	Public FiscalCode As String
	Public BaseCode As String
	Public LastName As String
	Public BirthDate As String
	Public BirthPlace As String
	Public BirthProvince As String
	Public Category As String
	''' <summary>
	''' Shadows hides Form.Location, a Point property, behind this String field: inside MainForm,
	''' Location and Me.Location mean the string, while MyBase.Location or any reference typed as
	''' Form still reaches the window position. For example, with Dim f As Form = mainForm,
	''' f.Location returns a Point while mainForm.Location returns this string.
	''' </summary>
	Public Shadows Location As String
	''' <summary>
	''' Owner shadows Form.Owner the same way: Me.Owner is this string, so getting or setting the
	''' owning form from inside the class needs MyBase.Owner; Show or ShowDialog with an owner
	''' argument works on the base property and leaves this field untouched.
	''' </summary>
	Public Shadows Owner As String
	Public _textValue38 As String
	''' <summary>
	''' Comment is an ordinary public string; it feeds no control's text or tooltip by itself.
	''' </summary>
	Public Comment As String
	Public _textValue40 As String
	Public _textValue41 As String
	Public _textValue42 As String
	Public _textValue43 As String
	Public _textValue44 As String
	Public _textValue45 As String
	Public _textValue46 As String
	Public _textValue47 As String
	Public _textValue48 As String
	Public _textValue49 As String
	Public _textValue50 As String
	''' <summary>
	''' This ends the numbered run; every field from _textValue02 to here is a public String, so
	''' code that saves or clears this state by listing fields must include the named fields in
	''' between as well.
	''' </summary>
	Public _textValue51 As String

#End Region

#End Region

#End Region
End Class
End Namespace
