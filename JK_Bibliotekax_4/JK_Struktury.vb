''' <summary>
''' The VAT documents read from a file, as the program sends them to the VAT registers.
''' </summary>
Public Module JK_Struktury

    ''' <summary>
    ''' Tak is 0 and Nie is 1, so a field of this type left uninitialised holds Tak; Korekta below
    ''' starts at Nie only through its initializer.
    ''' </summary>
    Public Enum _Tak_Nie
        Tak
        Nie
    End Enum

    Public Class Dokumenty_VAT_Class
        Public ReadOnly Dokumenty_VAT As New List(Of Dokument_VAT_Class)

        ''' <summary>
        ''' Counts the list on each read, so it follows documents added or removed after the object
        ''' was made.
        ''' </summary>
        Public ReadOnly Property Lenght As Integer
            Get
                Return Dokumenty_VAT.Count
            End Get
        End Property
    End Class

    Public Class Dokument_VAT_Class
        ''' <summary>
        ''' The tests expect a sales record to be stored with VaN_Typ 2 and a purchase record with
        ''' 1.
        ''' </summary>
        Public Enum _TypRejestru
            Zakup_VAT = 1
            Sprzadaz_VAT = 2
        End Enum

        Public Class Pozycja
            Public Kategoria As String
            Public Kategoria2 As String
            Public StawkaVAT As String
            Public StawkaVAT_Flaga As Integer
            Public Odliczenia As Integer
            Public RodzajZakupu As Integer
            Public Netto As Decimal
            Public Netto_Wal As Decimal
            Public VAT As Decimal
            Public VAT_Wal As Decimal
        End Class

        Public NrDokumentu As String
        Public TypRejestru As _TypRejestru
        Public Rejestr As String
        Public JPK_FA As Integer
        ''' <summary>
        ''' Starts non-null with each document, as does its CzynnyVAT, so readers need not create
        ''' either.
        ''' </summary>
        Public Podmiot As New Podmiot_Class
        Public FormaPlatnosci As String
        Public Termin As Date
        Public DataWystawienia As Date
        Public DataOperacji As Date
        Public RodzajTransakcji As Integer
        Public Waluta As String
        Public DataKursu As Date
        Public KursLicznik As Decimal
        Public KursMianownik As Decimal
        Public Kategoria As String
        Public Kategoria_Opis As String
        Public Korekta As _Tak_Nie = _Tak_Nie.Nie
        Public KorektaDo As String
        Public ReadOnly Pozycje As New List(Of Pozycja)
        ''' <summary>Nothing or empty: the document has no JPK codes.</summary>
        Public JPK_Kody() As JPK_Kod_Class
    End Class

    Public Class Podmiot_Class
        ''' <summary>The contractor's acronym; JEDNORAZOWY: a one-time contractor.</summary>
        Public Kod As String
        ''' <summary>
        ''' May be Nothing: JK_OPT_Dodaj_KNT_dla_VAT trims NIP &amp; "", and an empty NIP never
        ''' matches a card by NIP, so the search falls back to Kod.
        ''' </summary>
        Public NIP As String
        Public Nazwa As String
        Public CzynnyVAT As New Status_VAT_Class
    End Class

    Public Class Status_VAT_Class
        ''' <summary>The contractor's VAT status as text, e.g. Czynny.</summary>
        Public CzynnyVAT As String
    End Class

    Public Class JPK_Kod_Class
        Public Kod As String
    End Class

End Module
