Namespace BSID

    Public Class systemTransaction
    End Class

    Public Class Client
    End Class

    Public Class Login
    End Class

    Public Class SessionFacade
        Public ReadOnly Property UserSession As New UserSession
    End Class

    Public Class UserSession
        ''' <summary>The signed-in user, or Nothing when nobody is signed in.</summary>
        Public Property User As Object
    End Class

    Public Class ResourcesText
        ''' <summary>The text shown for a session that has ended.</summary>
        Public Const loggedOut As String = "Your session has ended"
    End Class

End Namespace
