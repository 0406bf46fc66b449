' Two event-argument types for the service's asynchronous checks; each constructor only hands the
' error, cancellation flag and caller state to AsyncCompletedEventArgs, so neither carries a
' response and handlers see only Error, Cancelled and UserState.
Imports System.ComponentModel

Namespace QuickMastro.eu.europa.ec
    ''' <summary>Results of the service's asynchronous calls, which the delegates in Reference.vb name.</summary>
    Public Class checkVatCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(e As Exception, cancelled As Boolean, state As Object)
            MyBase.New(e, cancelled, state)
        End Sub
    End Class

    Public Class checkVatApproxCompletedEventArgs
        Inherits AsyncCompletedEventArgs
        Public Sub New(e As Exception, cancelled As Boolean, state As Object)
            MyBase.New(e, cancelled, state)
        End Sub
    End Class
End Namespace
