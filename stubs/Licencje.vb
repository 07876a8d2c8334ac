' Stand-in for the licence server: it grants no licence, so the program stays in demo mode.
Namespace Licencje

    Public Module Serwer_Licencji
        Public Function Przyznaj(_Moduly As String) As Boolean
            Return False
        End Function
    End Module

End Namespace
