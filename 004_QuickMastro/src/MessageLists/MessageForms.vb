' The message and grid lists the program opens under these names are all this folder's error list form:
' each name brings its AddGridRow, FlexGrid, _useCenteredLayout, _resultCode, EnsureSettingRows,
' LoadAndShowData and ReleaseResources.
Namespace MessageLists
    ''' <summary>
    ''' The bodies are empty, so each name adds and overrides nothing. A change to the base form
    ''' reaches all fifteen names, while a member added under one name reaches only that name.
    ''' </summary>
    Friend Class MessageListForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class frmCheckup : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class GridListForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class ImportErrorsForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class MessageLogForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class ReportGridForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class Storico : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    ''' <summary>
    ''' These are still distinct types, so TypeOf checks and casts tell the names apart even though
    ''' the forms behave alike.
    ''' </summary>
    Friend Class CompanyCoinsurersForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class FormErrori : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class F_FinestraAttesa : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class FormControllaCodiceFiscale : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class ReportMessagesForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class ReportDialog : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    Friend Class ContributorReports : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
    ''' <summary>
    ''' Friend keeps every one of these names visible only inside this assembly.
    ''' </summary>
    Friend Class MappingCheckForm : Inherits Form_Visual_Stampa_Anagrafica_Tabelle : End Class
End Namespace
