Imports JK_OPT_VATzPliku

Public Class Import_Test
    ''' <summary>
    ''' Loads the file into the window, clicks save as a user would, and fails unless the status
    ''' label ends at Koniec importu.; it returns the status lines, which the tests read as a colour
    ''' name, a colon and the text.
    ''' </summary>
    Private Shared Function Importuj(_Okno As Form1, _Plik As String) As List(Of String)
        _Okno.Wczytaj_PLIK(_Plik)
        _Okno.Button_Zapisz.PerformClick()
        Assert.Equal("Koniec importu.", _Okno.TSL_Status.Text)
        Return Linie_Statusu()
    End Function

    ''' <summary>
    ''' Tests/Dane/import.csv: six documents. FV3 has no register section and fails; FV/SPR/06 is
    ''' the sixth and demo mode sends five.
    ''' </summary>
    <Fact>
    Public Sub Import_zapisuje_rejestry_vat_wedlug_regul()
        Dim Okno As Form1 = Nowe_Okno()
        Dim Linie As List(Of String) = Importuj(Okno, IO.Path.Combine(Folder, "Dane", "import.xlsx"))
        ' After an import the save button stays disabled.
        Assert.False(Okno.Button_Zapisz.Enabled)

        Dim Nag As DataRowCollection = Wiersze("SELECT VaN_Dokument, VaN_Rejestr, VaN_Typ, VaN_Lp, k.Knt_Kod, VaN_KntNazwa, VaN_KntNipE, f.FPl_Nazwa, " &
            "w.WNa_Symbol, VaN_KursL, t.Kat_KodSzczegol, (SELECT string_agg(VaJ_Kod, ',' ORDER BY VaJ_Kod) FROM cdn.VatJPK WHERE VaJ_VaNID = VaN_VaNID) " &
            "FROM cdn.VatNag LEFT JOIN cdn.Kontrahenci k ON k.Knt_KntId = VaN_PodID JOIN cdn.FormPlatn f ON f.FPl_FPlId = VaN_FPlID " &
            "LEFT JOIN cdn.WalNazwy w ON w.WNa_WNaID = VaN_WNaID LEFT JOIN cdn.Kategorie t ON t.Kat_KatID = VaN_KatID ORDER BY VaN_VaNID")
        ' Four records in ID order: FV3, the fourth document, fails; FV/SPR/06, the sixth, is cut
        ' by demo mode; FZ/XYZ/02 is saved with defaults despite its warnings.
        Assert.Equal({"FV/SPR/01", "FZ/XYZ/02", "FV/SPR/03", "FV/SPR/05"}, Nag.Cast(Of DataRow).Select(Function(r) r(0)))
        ' Columns: number, register, type, Lp, card code, record name, NIP, payment form,
        ' currency, rate, category, sorted JPK codes. NULLs read as "", so a card contractor
        ' leaves the record's name empty and a PLN record has no currency and rate 1.
        Assert.Equal({"FV/SPR/01", "SPR", 2, 1, "ALFA", "", "5260001111", "Przelew", "", 1D, "731-01", "GTU_01,SW"}, Nag(0).ItemArray.Select(Function(v) If(IsDBNull(v), "", v)))
        ' No ZAK section: the default purchase register; no payment form Bitcoin: the default one.
        Assert.Equal({"ZAKUP", 1, "NOWY", "Gotówka"}, {Nag(1)(1), Nag(1)(2), Nag(1)(4), Nag(1)(7)})
        Assert.Equal({"EUR", 4.3D}, {Nag(2)(8), Nag(2)(9)})
        ' One-time: no card, the record keeps the file's name and NIP.
        Assert.Equal({DBNull.Value, "Jan Kowalski", "9998887766"}, {Nag(3)(4), Nag(3)(5), Nag(3)(6)})

        Dim Poz As DataRowCollection = Wiersze("SELECT VaN_Dokument, VaT_Stawka, VaT_Netto, VaT_VAT, VaT_NettoSys, VaT_VATSys, VaT_Odliczenia " &
                                               "FROM cdn.VatTab JOIN cdn.VatNag ON VaN_VaNID = VaT_VaNID ORDER BY VaT_VaTID")
        ' Five lines over the four records, in the order they were inserted.
        Assert.Equal(5, Poz.Count)
        Assert.Equal({"FV/SPR/01", 8D, 50D, 4D, 1}, {Poz(1)(0), Poz(1)(1), Poz(1)(2), Poz(1)(3), Poz(1)(6)})
        ' Euro: the file's euro amounts, its PLN amounts as the system amounts.
        Assert.Equal({"FV/SPR/03", 23D, 100D, 23D, 430D, 98.9D, 1}, Poz(3).ItemArray)

        ' Found by NIP, or made: the fixed group and accounts, VAT status from the file.
        Assert.Equal({"ALFA Odbiorca 201-1 202-1 1", "BETA Odbiorca 201-1 202-1 1", "NOWY Odbiorca 201-1 202-1 1"},
                     Wiersze("SELECT Knt_Kod || ' ' || Knt_Grupa || ' ' || Knt_KontoOdb || ' ' || Knt_KontoDost || ' ' || Knt_PodatekVAT, Knt_NipE " &
                             "FROM cdn.Kontrahenci WHERE Knt_KntId > 1 ORDER BY Knt_KntId").Cast(Of DataRow).Select(Function(r) r(0)))

        ' The first status line is the demo warning, because the stub licence server grants
        ' nothing; it counts all six documents before five are sent.
        Assert.Equal("Red: Liczba dokumentów do przeniesienia: 6 - wersja DEMO przenosi max 5 dokumentów.", Linie(0))
        Assert.Contains("DarkOrange: Brak rejestru zakupu o symbolu: XYZ użyję wartości domyślnej!", Linie)
        Assert.Contains("DarkOrange: Brak formy płatności: Bitcoin zostanie pobrana domyśla.", Linie)
        Assert.Contains("Red: Błąd generowania zapisu VAT! ", Linie)
        ' FV3 gets its start line like any other document before its generation fails.
        Assert.Contains("Black: Generuję zapisy vat dla: BETA Nr dokumentu: FV3", Linie)
        Assert.DoesNotContain(Linie, Function(l) l.Contains("FV/SPR/06"))
        Okno.Close()
    End Sub

    <Fact>
    Public Sub Ponowny_import_to_duplikat()
        Dim Okno As Form1 = Nowe_Okno()
        Importuj(Okno, IO.Path.Combine(Folder, "przyklad.xlsx"))
        Dim Linie As List(Of String) = Importuj(Okno, IO.Path.Combine(Folder, "przyklad.xlsx"))
        ' The second run adds nothing: both documents of the file are rejected as duplicates, so
        ' only the first run's two records remain.
        Assert.Equal(2, Wiersze("SELECT 1 FROM cdn.VatNag").Count)
        ' Each rejection names the earlier record by Lp and number, followed by a trailing
        ' separator.
        Assert.Contains("Red: Błąd generowania zapisu VAT! - (FV/SPR/01) duplikacja z dokumentem(ami): Lp VAT2: 1 dokument: FV/SPR/01 , ", Linie)
        Assert.Contains("Red: Błąd generowania zapisu VAT! - (FZ/ZAK/02) duplikacja z dokumentem(ami): Lp VAT2: 1 dokument: FZ/ZAK/02 , ", Linie)
        Okno.Close()
    End Sub

    <Fact>
    Public Sub Stala_data_wplywu_i_typ_kursu_z_listy()
        Dim Okno As Form1 = Nowe_Okno()
        Dim Data As DateTimePicker = Kontrolka(Of DateTimePicker)(Okno, "DateTimePicker1")
        Dim Typ As ComboBox = Kontrolka(Of ComboBox)(Okno, "ComboBox_Waluta")
        Kontrolka(Of CheckBox)(Okno, "CheckBox2").Checked = True
        Kontrolka(Of CheckBox)(Okno, "CheckBox_Kurs_Reczny").Checked = False
        ' With CheckBox2 on and the manual rate off, both the date picker and the rate type list
        ' are enabled.
        Assert.True(Data.Enabled)
        Assert.True(Typ.Enabled)
        Data.Value = New Date(2026, 12, 1)
        Typ.SelectedValue = "NBP"
        Importuj(Okno, IO.Path.Combine(Folder, "przyklad.xlsx"))

        Dim Nag As DataRowCollection = Wiersze("SELECT VaN_Dokument, VaN_DataZap, COALESCE(k.WKu_Symbol, ''), VaN_DataKur " &
                                               "FROM cdn.VatNag LEFT JOIN cdn.WalKursy k ON k.WKu_WKuID = VaN_WKuID ORDER BY VaN_VaNID")
        ' The sales record keeps its own date and gets no rate type. The purchase record takes the
        ' picker's date and the chosen type. Neither gets a rate date.
        Assert.Equal({"FV/SPR/01", New Date(2026, 11, 5), "", DBNull.Value}, Nag(0).ItemArray)
        Assert.Equal({"FZ/ZAK/02", New Date(2026, 12, 1), "NBP", DBNull.Value}, Nag(1).ItemArray)
        Okno.Close()
    End Sub
End Class
