Imports JK_Bibliotekax_4
Imports JK_OPT_VATzPliku

''' <summary>
''' Checks a fresh main window: its currency list offers only active rates, default settings are
''' stored at start, and the account column starts hidden.
''' </summary>
Public Class Start_Test
    <Fact>
    Public Sub Okno_pokazuje_aktywne_kursy_i_parametry_domyslne()
        Dim Okno As Form1 = Nowe_Okno()
        Dim Kursy As ComboBox = Kontrolka(Of ComboBox)(Okno, "ComboBox_Waluta")
        ' '<-->', '<NIE>' and the inactive STARY are left out.
        Assert.Equal({"[BANK] Kurs banku", "[NBP] Średni kurs NBP"}, Kursy.Items.Cast(Of Object).Select(Function(r) Kursy.GetItemText(r)))
        ' Items are data rows: item 1 shows "[NBP] Średni kurs NBP" but its symbol column holds
        ' just "NBP".
        Assert.Equal("NBP", Kursy.Items.Cast(Of DataRowView)()(1)("WKu_Symbol"))
        Assert.Equal("Tak", Rejestr_Odczytaj("Sprawdz_Duplikat_VAT", False))
        Assert.Equal("731-01", Rejestr_Odczytaj("Stała kategoria dokumentu", False))
        Assert.False(Okno.DGV.Columns("DGV_Konto").Visible)
        Assert.Equal("Import VAT", Okno.Text)
        Okno.Close()
    End Sub
End Class
