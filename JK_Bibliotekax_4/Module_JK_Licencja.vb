''' <summary>
''' The licence: the program is in demo mode unless the licence server grants the modules.
''' </summary>
Public Module Module_JK_Licencja
    ''' <summary>True: at most 5 documents are sent.</summary>
    Public _Czy_Wersja_Demo As Boolean = True
    Public _Wymus_Pobranie_Licencji As Boolean
    Public _Sprawdzac_Wersje As Boolean

    Public Sub Sprawdz_Licencje(_Moduly As String)
        _Czy_Wersja_Demo = Not Licencje.Serwer_Licencji.Przyznaj(_Moduly)
    End Sub
End Module
