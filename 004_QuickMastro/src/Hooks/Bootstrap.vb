Namespace Hooks
    ''' <summary>
    ''' Start-up hook that the launcher and some forms call first in their constructors. The
    ''' program keeps no shared state to prepare here, so calling it only makes sure the module
    ''' is initialised before the form builds its controls.
    ''' </summary>
    Friend Module Bootstrap
        Friend Sub Initialize()
        End Sub
    End Module
End Namespace
