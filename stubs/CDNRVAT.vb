' Stand-in for Optima's API, namespace CDNRVAT: the VAT record with its lines, only the members that
' the program calls. The session's Save writes it with its lines and JPK codes to cdn.VatNag,
' cdn.VatTab and cdn.VatJPK; a record saved again keeps its ID and Lp.
Imports Npgsql

Namespace CDNRVAT

    Public Class VATClass
        Public ID As Integer
        Public Lp As Integer
        Public JPK_FA As Integer
        Public Dokument As String
        Public Typ As Integer
        Public Rejestr As String
        Public Podmiot As CDNHeal.Kontrahent
        ''' <summary>The contractor's name kept on the record itself (a one-time contractor).</summary>
        Public Nazwa As String
        Public NipE As String
        Public FormaPlatnosci As CDNBase.Obiekt
        Public Termin, DataZap, DataOpe, DataWys, DataKur As Date
        Public Export As Integer
        Public Waluta, WalutaDoVAT As CDNBase.Obiekt
        Public TrybNettoVAT As Integer
        Public TypKursuWaluty, TypKursuWalutyDoVAT As CDNBase.Obiekt
        Public KursL As Decimal = 1
        Public KursM As Decimal = 1
        Public Kategoria As CDNBase.Obiekt
        Public KategoriaOpis As String
        Public Korekta As Integer
        Public KorektaDo As String
        Public BlokujRozliczenia As Integer
        Public ReadOnly PlatnoscDokumentu As New Platnosc
        Public ReadOnly Elementy As New VATElementy
        Private ReadOnly KodyJPK As New List(Of String)

        ''' <summary>Recounts the lines' system amounts at the record's rate.</summary>
        Public Sub PrzeliczPoZmianieWaluty(_Pole As String)
            For Each El As VATElement In Elementy.Lista
                El.NettoSys = Math.Round(El.Netto * KursL / KursM, 2)
                El.VATSys = Math.Round(El.VAT * KursL / KursM, 2)
                El.NettoSysDoVAT = El.NettoSys
                El.VATSysDoVAT = El.VATSys
            Next
        End Sub

        Public Sub DodajKodJPKV7Bezwarunkowo(_Kod As String)
            KodyJPK.Add(_Kod)
        End Sub

        ''' <summary>The comma-joined IDs of saved records with the same number, type and contractor; "" when none.</summary>
        Public Function SprawdzDuplikatVATEx(_Tryb As Integer) As String
            Using cn As NpgsqlConnection = CDNBase.Polacz()
                Return Convert.ToString(CDNBase.Wykonaj(cn, "SELECT string_agg(VaN_VaNID::text, ',') FROM cdn.VatNag WHERE VaN_Dokument = @p0 " &
                                                        "AND VaN_Typ = @p1 AND VaN_PodID IS NOT DISTINCT FROM @p2::int", Dokument, Typ, Podmiot))
            End Using
        End Function

        Friend Sub Zapisz(cn As NpgsqlConnection)
            If ID = 0 Then
                ID = CDNBase.Wykonaj(cn, "SELECT nextval(pg_get_serial_sequence('cdn.VatNag', 'van_vanid'))")
                Lp = CDNBase.Wykonaj(cn, "SELECT COALESCE(MAX(VaN_Lp), 0) + 1 FROM cdn.VatNag WHERE VaN_Rejestr = @p0", Rejestr)
            End If
            CDNBase.Wykonaj(cn, "DELETE FROM cdn.VatNag WHERE VaN_VaNID = @p0", ID)
            CDNBase.Wykonaj(cn, "INSERT INTO cdn.VatNag (VaN_VaNID, VaN_Lp, VaN_Typ, VaN_Rejestr, VaN_Dokument, VaN_PodID, VaN_KntNazwa, VaN_KntNipE, " &
                            "VaN_FPlID, VaN_Termin, VaN_DataZap, VaN_DataOpe, VaN_DataWys, VaN_Export, VaN_WNaID, VaN_TrybNettoVAT, VaN_WKuID, " &
                            "VaN_DataKur, VaN_KursL, VaN_KursM, VaN_KatID, VaN_KategoriaOpis, VaN_Korekta, VaN_KorektaDo, VaN_JPK_FA) VALUES " &
                            "(@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, " &
                            "@p20, @p21, @p22, @p23, @p24)", ID, Lp, Typ, Rejestr, Dokument, Podmiot, Nazwa, NipE, FormaPlatnosci, Termin,
                            DataZap, DataOpe, DataWys, Export, Waluta, TrybNettoVAT, TypKursuWaluty, DataKur, KursL, KursM, Kategoria,
                            KategoriaOpis, Korekta, KorektaDo, JPK_FA)
            For Each El As VATElement In Elementy.Lista
                CDNBase.Wykonaj(cn, "INSERT INTO cdn.VatTab (VaT_VaNID, VaT_KatID, VaT_Kat2ID, VaT_Stawka, VaT_Flaga, VaT_Odliczenia, VaT_RodzajZakupu, " &
                                "VaT_Netto, VaT_VAT, VaT_NettoSys, VaT_VATSys) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)",
                                ID, El.Kategoria, El.Kategoria2, El.Stawka, El.Flaga, El.Odliczenia, El.RodzajZakupu, El.Netto, El.VAT, El.NettoSys, El.VATSys)
            Next
            For Each Kod As String In KodyJPK
                CDNBase.Wykonaj(cn, "INSERT INTO cdn.VatJPK (VaJ_VaNID, VaJ_Kod) VALUES (@p0, @p1)", ID, Kod)
            Next
        End Sub
    End Class

    Public Class VATElementy
        Friend ReadOnly Lista As New List(Of VATElement)

        Public Function AddNew() As VATElement
            AddNew = New VATElement
            Lista.Add(AddNew)
        End Function
    End Class

    Public Class VATElement
        Public Kategoria, Kategoria2 As CDNBase.Obiekt
        Public Stawka As Decimal
        Public Flaga As Integer
        Public Odliczenia As Integer
        Public RodzajZakupu As Integer
        Public Netto, VAT, NettoSys, NettoSysDoVAT, VATSys, VATSysDoVAT As Decimal
    End Class

    Public Class Platnosc
        Public BlokadaGeneracjiPlatnosciPrzyZapisie As Integer
    End Class

End Namespace
