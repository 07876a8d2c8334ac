Imports System.Configuration

''' <summary>
''' The login to Optima (operator and company from App.config) and the contractors of the VAT records.
''' </summary>
Public Module JK_Module_Optima
    Public JK_OPT_Login As CDNBase.Login
    Public JK_OPT_Sesja As CDNBase.Session
    Public _Wspolpraca_Z_Optima As Boolean
    Public _Wspolpraca_Z_Subiekt As Boolean
    Private JK_OPT_Appl As CDNBase.Application

    ''' <param name="_Operator">Nothing: the operator from App.config.</param>
    ''' <param name="_Bez_Komunikatu">True: a failed login is not shown to the user.</param>
    Public Function JK_CDN_Logowanie_OPT(_Moduly As String, _Operator As String, _Appl As Object, ByRef _Login As CDNBase.Login,
                                         _Bez_Komunikatu As Boolean) As Boolean
        Try
            JK_OPT_Appl = _Appl
            _Login = JK_OPT_Appl.Login(If(_Operator, ConfigurationManager.AppSettings("Optima_Operator")),
                                       ConfigurationManager.AppSettings("Optima_Firma"), _Moduly)
            Return True
        Catch ex As Exception
            If Not _Bez_Komunikatu Then MsgBox("Nie udało się zalogować do Optimy:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Public Sub Wylogowanie()
        If JK_OPT_Appl IsNot Nothing Then JK_OPT_Appl.Logout()
        JK_OPT_Appl = Nothing
        JK_OPT_Login = Nothing
        JK_OPT_Sesja = Nothing
    End Sub

    ''' <summary>
    ''' A one-time contractor gets no card: the result and the record carry the file's NIP and name.
    ''' Else the card found by NIP, else by acronym, else a new card from the file.
    ''' </summary>
    Public Function JK_OPT_Dodaj_KNT_dla_VAT(_Login As CDNBase.Login, _Sesja As CDNBase.Session, _VatSch As CDNRVAT.VATClass,
                                             _Jednorazowy As Boolean, _Podmiot As JK_Struktury.Podmiot_Class) As CDNHeal.Kontrahent
        Dim Nip As String = (_Podmiot.NIP & "").Trim
        If _Jednorazowy Then
            _VatSch.Nazwa = _Podmiot.Nazwa
            Return New CDNHeal.Kontrahent With {.Kod = _Podmiot.Kod, .Nazwa = _Podmiot.Nazwa, .NipE = Nip}
        End If
        Dim ID As Object = Tabela_Wartosc("SELECT Knt_KntId FROM cdn.Kontrahenci WHERE Knt_NipE = @p0 AND @p0 <> ''", Nip)
        If ID Is Nothing Then ID = Tabela_Wartosc("SELECT Knt_KntId FROM cdn.Kontrahenci WHERE Knt_Kod = @p0", _Podmiot.Kod & "")
        If ID IsNot Nothing Then Return _Sesja.CreateObject("CDN.Kontrahenci").Item(CInt(ID))
        Dim Nowy As CDNHeal.Kontrahent = _Sesja.CreateObject("CDN.Kontrahenci").AddNew
        Nowy.Kod = _Podmiot.Kod
        Nowy.Nazwa = _Podmiot.Nazwa
        Nowy.NipE = Nip
        Return Nowy
    End Function
End Module

Public Module Module_KNT
    ''' <summary>"TAK": a VAT record is saved only when no record with its number, type and contractor is.</summary>
    Public ReadOnly Property Sprawdz_Duplikat_VAT As String
        Get
            Return JK_Rejestry.Rejestr_Odczytaj("Sprawdz_Duplikat_VAT", False)
        End Get
    End Property
End Module
