' Stand-in for the maker's registration server, which these machines cannot reach.
' It refuses every code: nothing here makes or accepts a key.
Namespace Stubs

    Public NotInheritable Class RegistrationServer

        Public Shared Function Accepts(code As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
