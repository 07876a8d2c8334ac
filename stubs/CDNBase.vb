' Stand-in for Optima's API, namespace CDNBase: only what the program and its library call. Sign-in
' lets every operator in; a session writes what it made or changed to the company database stand-in
' (optima.sql), found through the connection string "Optima" in the program's App.config.
Imports System.Configuration
Imports Npgsql

Namespace CDNBase

    Public Class Application
        Private _Login As Login

        ''' <summary>Sign-in stand-in: any operator, company and modules are let in.</summary>
        Public Function Login(_Operator As String, _Firma As String, _Moduly As String) As Login
            _Login = New Login
            Return _Login
        End Function

        Public Sub Logout()
            If _Login IsNot Nothing Then _Login.Zalogowany = False
        End Sub
    End Class

    Public Class Login
        Friend Zalogowany As Boolean = True

        Public Function CreateSession() As Session
            If Not Zalogowany Then Throw New InvalidOperationException("Operator jest wylogowany.")
            Return New Session
        End Function
    End Class

    Public Class Session
        Friend ReadOnly Obiekty As New List(Of Object)

        Public Function CreateObject(_ProgId As String) As Kolekcja
            Return New Kolekcja(Me, _ProgId)
        End Function

        ''' <summary>Writes the contractors, then the VAT records that this session made or read, in one transaction.</summary>
        Public Sub Save()
            Using cn As NpgsqlConnection = Baza.Polacz(), tr As NpgsqlTransaction = cn.BeginTransaction()
                For Each Knt As CDNHeal.Kontrahent In Obiekty.OfType(Of CDNHeal.Kontrahent)()
                    Knt.Zapisz(cn)
                Next
                For Each Vat As CDNRVAT.VATClass In Obiekty.OfType(Of CDNRVAT.VATClass)()
                    Vat.Zapisz(cn)
                Next
                tr.Commit()
            End Using
        End Sub
    End Class

    ''' <summary>A row read from one of the database's lists: its ID and its name or symbol.</summary>
    Public Class Obiekt
        Public ID As Integer
        Public Nazwa As String
    End Class

    Public Class Kolekcja
        ' ProgId: the table and its ID column.
        Private Shared ReadOnly Tabele As New Dictionary(Of String, String()) From {
            {"CDN.RejestryVat", {"cdn.VatNag", "VaN_VaNID"}}, {"CDN.Kontrahenci", {"cdn.Kontrahenci", "Knt_KntId"}},
            {"CDN.FormyPlatnosci", {"cdn.FormPlatn", "FPl_FPlId"}}, {"CDN.Waluty", {"cdn.WalNazwy", "WNa_WNaID"}},
            {"CDN.TypyKursowWalut", {"cdn.WalKursy", "WKu_WKuID"}}, {"CDN.Kategorie", {"cdn.Kategorie", "Kat_KatID"}}}
        Private ReadOnly _Sesja As Session
        Private ReadOnly _ProgId As String
        Private ReadOnly _Tabela() As String

        Friend Sub New(_Sesja_ As Session, _ProgId_ As String)
            _Sesja = _Sesja_
            _ProgId = _ProgId_
            _Tabela = Tabele(_ProgId_)
        End Sub

        Public Function AddNew() As Object
            Dim Nowy As Object
            Select Case _ProgId
                Case "CDN.RejestryVat" : Nowy = New CDNRVAT.VATClass
                Case "CDN.Kontrahenci" : Nowy = New CDNHeal.Kontrahent
                Case Else : Throw New NotSupportedException("AddNew: " & _ProgId)
            End Select
            _Sesja.Obiekty.Add(Nowy)
            Return Nowy
        End Function

        ''' <summary>The object for an ID, or for the first row that the condition selects; throws when none does.</summary>
        Public Function Item(_Filtr As Object) As Object
            Using cn As NpgsqlConnection = Baza.Polacz(),
                  cmd As New NpgsqlCommand("SELECT * FROM " & _Tabela(0) & " WHERE " & If(TypeOf _Filtr Is Integer, _Tabela(1) & " = @id", _Filtr), cn)
                If TypeOf _Filtr Is Integer Then cmd.Parameters.AddWithValue("id", _Filtr)
                Using rd As NpgsqlDataReader = cmd.ExecuteReader()
                    If Not rd.Read() Then Throw New KeyNotFoundException("Brak obiektu " & _ProgId & " dla: " & _Filtr.ToString)
                    Dim Wynik As Obiekt
                    Select Case _ProgId
                        Case "CDN.Kontrahenci"
                            Wynik = New CDNHeal.Kontrahent With {.Kod = rd("Knt_Kod"), .Nazwa = rd("Knt_Nazwa") & "", .NipE = rd("Knt_NipE") & "",
                                .PodatekVAT = rd("Knt_PodatekVAT"), .Grupa = rd("Knt_Grupa") & "",
                                .KontoOdb = rd("Knt_KontoOdb") & "", .KontoDost = rd("Knt_KontoDost") & ""}
                            _Sesja.Obiekty.Add(Wynik)
                        Case "CDN.Waluty" : Wynik = New CDNHeal.Waluta With {.Nazwa = rd.GetString(1)}
                        Case Else : Wynik = New Obiekt With {.Nazwa = rd.GetString(1)}
                    End Select
                    Wynik.ID = rd.GetInt32(0)
                    Return Wynik
                End Using
            End Using
        End Function
    End Class

    Friend Module Baza
        Friend Function Polacz() As NpgsqlConnection
            Dim cn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
            cn.Open()
            Return cn
        End Function

        ''' <summary>Runs the SQL with the values as @p0, @p1...: Nothing and an empty date as NULL, an object as its ID.</summary>
        Friend Function Wykonaj(cn As NpgsqlConnection, _Sql As String, ParamArray _Wartosci() As Object) As Object
            Using cmd As New NpgsqlCommand(_Sql, cn)
                For i As Integer = 0 To _Wartosci.Length - 1
                    Dim w As Object = _Wartosci(i)
                    If TypeOf w Is Obiekt Then w = DirectCast(w, Obiekt).ID
                    If w Is Nothing OrElse (TypeOf w Is Date AndAlso w = Date.MinValue) Then w = DBNull.Value
                    cmd.Parameters.AddWithValue("p" & i, w)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Function
    End Module

End Namespace
