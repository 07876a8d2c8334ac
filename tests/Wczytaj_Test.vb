Imports JK_Bibliotekax_4.JK_Struktury
Imports JK_OPT_VATzPliku

''' <summary>
''' Checks loading spreadsheets into the main window. The grid keeps one row per spreadsheet row,
''' while the document list, read through Dokumenty, groups rows into documents. Failed, empty or
''' cancelled loads must leave the earlier state as it was.
''' </summary>
Public Class Wczytaj_Test
    <Fact>
    Public Sub Trzy_wiersze_to_dwa_dokumenty()
        Dim Okno As Form1 = Nowe_Okno()
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "przyklad.xlsx"))

        Assert.True(Okno.Button_Zapisz.Enabled)
        Assert.Equal(3, Okno.DGV.Rows.Count)
        Assert.Equal(11, Okno.DGV.Columns.Count)
        Assert.Equal({"FV/SPR/01", "ALFA", 50.0, New Date(2026, 11, 5)},
                     {"DGV_Dokument", "DGV_Akronim", "DGV_Netto", "DGV_DATA"}.Select(Function(k) Okno.DGV.Rows(1).Cells(k).Value))

        ' Three grid rows make two documents: the sale holds two positions, net 100 and 50, and
        ' the purchase holds one.
        Dim Fv As Dokument_VAT_Class = Dokumenty(Okno).Dokumenty_VAT(0)
        Dim Fz As Dokument_VAT_Class = Dokumenty(Okno).Dokumenty_VAT(1)
        Assert.Equal(2, Dokumenty(Okno).Lenght)
        Assert.Equal(Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT, Fv.TypRejestru)
        Assert.Equal({100D, 50D}, Fv.Pozycje.Select(Function(p) p.Netto))
        Assert.Equal({"23", "8"}, Fv.Pozycje.Select(Function(p) p.StawkaVAT))
        Assert.Equal({New Date(2026, 11, 5), New Date(2026, 11, 4), New Date(2026, 11, 19)}, {Fv.DataWystawienia, Fv.DataOperacji, Fv.Termin})
        Assert.Equal({"ALFA", "5260001111", "Alfa Sp. z o.o.", "Czynny"}, {Fv.Podmiot.Kod, Fv.Podmiot.NIP, Fv.Podmiot.Nazwa, Fv.Podmiot.CzynnyVAT.CzynnyVAT})
        Assert.Equal({"GTU_01", "SW"}, Fv.JPK_Kody.Select(Function(k) k.Kod))
        Assert.Equal(_Tak_Nie.Nie, Fv.Korekta)

        Assert.Equal(Dokument_VAT_Class._TypRejestru.Zakup_VAT, Fz.TypRejestru)
        Assert.Equal("EUR", Fz.Waluta)
        ' Amounts in the foreign currency are turned into local ones by the rate 4.3/1: net 100
        ' gives 430 and VAT 23 gives 98.9.
        Assert.Equal({4.3D, 1D, 430D, 100D, 98.9D, 23D}, {Fz.KursLicznik, Fz.KursMianownik, Fz.Pozycje(0).Netto, Fz.Pozycje(0).Netto_Wal, Fz.Pozycje(0).VAT, Fz.Pozycje(0).VAT_Wal})
        Assert.Empty(Fz.JPK_Kody)
        Okno.Close()
    End Sub

    <Fact>
    Public Sub Anulowany_pusty_lub_zly_plik_niczego_nie_zmienia()
        Dim Okno As Form1 = Nowe_Okno()
        Anuluj_Wybor_Pliku(Okno)
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "Dane", "naglowek.xlsx"))
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "Dane", "zly.xlsx"))
        Assert.False(Okno.Button_Zapisz.Enabled)
        Assert.Equal(0, Dokumenty(Okno).Lenght)
        ' Single means exactly one red line: only the unreadable file reports, while cancelling
        ' and the header-only file add no such line.
        Assert.Single(Linie_Statusu(), Function(l) l.StartsWith("Red: Nie można wczytać pliku") And l.Contains("zly.xlsx"))

        ' After a good load, a header-only file and a cancelled dialog must keep the two documents
        ' and the three grid rows.
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "przyklad.xlsx"))
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "Dane", "naglowek.xlsx"))
        Anuluj_Wybor_Pliku(Okno)
        Assert.Equal(2, Dokumenty(Okno).Lenght)
        Assert.Equal(3, Okno.DGV.Rows.Count)
        Okno.Close()
    End Sub
End Class
