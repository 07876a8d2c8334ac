' Stand-in for Optima's API, namespace CDNHeal: the contractor card and the currency, only the
' members that the program and its library use. A card is written by the session's Save.
Imports Npgsql

Namespace CDNHeal

    Public Class Kontrahent
        Inherits CDNBase.Obiekt
        Public Kod As String
        Public NipE As String
        Public PodatekVAT As Integer
        Public Grupa As String
        Public KontoOdb As String
        Public KontoDost As String

        Friend Sub Zapisz(cn As NpgsqlConnection)
            If ID = 0 Then
                ID = CDNBase.Wykonaj(cn, "INSERT INTO cdn.Kontrahenci (Knt_Kod, Knt_Nazwa, Knt_NipE, Knt_PodatekVAT, Knt_Grupa, Knt_KontoOdb, Knt_KontoDost) " &
                                     "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6) RETURNING Knt_KntId", Kod, Nazwa, NipE, PodatekVAT, Grupa, KontoOdb, KontoDost)
            Else
                CDNBase.Wykonaj(cn, "UPDATE cdn.Kontrahenci SET Knt_Kod = @p0, Knt_Nazwa = @p1, Knt_NipE = @p2, Knt_PodatekVAT = @p3, Knt_Grupa = @p4, " &
                                "Knt_KontoOdb = @p5, Knt_KontoDost = @p6 WHERE Knt_KntId = @p7", Kod, Nazwa, NipE, PodatekVAT, Grupa, KontoOdb, KontoDost, ID)
            End If
        End Sub
    End Class

    Public Class Waluta
        Inherits CDNBase.Obiekt
    End Class

End Namespace
