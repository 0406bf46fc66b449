Namespace CompanyInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class CompanyInfoForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Private _components As System.ComponentModel.IContainer
	Public TipProvider As System.Windows.Forms.ToolTip
#End Region
    Public TableListText As String
    Public Directors As String
    Public Executives As String
    Public Employees As String
    Public ValueText05 As String
    Public OtherEmployees As String
    Public TotalEmployees As String
    Public AdminCompensation As String
    Public AuditorsCompensation As String
    Public TotalCompensation As String
    Public AuditorCompensation As String
    Public OtherServicesCompensation As String
    Public ConsultingServices As String
    Public OtherServices As String
    Public TotalAuditors As String
    Public LegalRepresentatives As String
End Class
End Namespace
