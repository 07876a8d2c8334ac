Imports JK_Bibliotekax_4
Imports JK_OPT_VATzPliku

''' <summary>
''' Checks that an option changed in the options window is stored and used later. Ustaw picks a list
''' row by option name, types the value and saves it. The test then creates a new Form1 directly
''' rather than through Nowe_Okno, so the stored settings and database carry over into the import
''' and save.
''' </summary>
Public Class Opcje_Test
    Private Shared Sub Ustaw(_Opcje As Form_Opcje, _Nazwa As String, _Wartosc As String)
        ' Rows read "[section] name = value", so matching "] name = " finds the option; with no
        ' match FindIndex gives -1 and the selection is cleared.
        _Opcje.Lista.SelectedIndex = _Opcje.Lista.Items.Cast(Of String).ToList.FindIndex(Function(l) l.Contains("] " & _Nazwa & " = "))
        _Opcje.Wartosc.Text = _Wartosc
        _Opcje.Zapisz.PerformClick()
    End Sub

    <Fact>
    Public Sub Zmieniona_opcja_jest_zapisana_i_uzyta()
        Dim Okno As Form1 = Nowe_Okno()
        Dim Opcje As Form_Opcje = Okno._Form_Opcje
        Assert.False(Opcje.Visible)
        Okno.TSL_Opcje.PerformClick()
        Assert.True(Opcje.Visible)
        Assert.Equal(MyApp_Par_Dodatkowe.Parametry.Count, Opcje.Lista.Items.Count)
        Assert.Equal("[] Kodowanie znaków <Windows-1250/UTF-8> = UTF-8", Opcje.Lista.Items(0))

        ' An option whose name ends in <Tak/Nie> is expected to offer only those two values as a
        ' fixed list, while one without such a suffix takes free text.
        Ustaw(Opcje, "Czy jest obsługa kont po stronie XL-a <Tak/Nie>", "Tak")
        Assert.Equal({"Tak", "Nie"}, Opcje.Wartosc.Items.Cast(Of String))
        Assert.Equal(ComboBoxStyle.DropDownList, Opcje.Wartosc.DropDownStyle)
        Ustaw(Opcje, "Domyślny rejestr zakupu", "ZAK")
        Assert.Equal(ComboBoxStyle.DropDown, Opcje.Wartosc.DropDownStyle)
        Assert.Contains("[Rejestry VAT] Domyślny rejestr zakupu = ZAK", Opcje.Lista.Items.Cast(Of String))
        Assert.Equal("Tak", Rejestr_Odczytaj("Czy jest obsługa kont po stronie XL-a <Tak/Nie>", False))
        Opcje.Zamknij.PerformClick()
        Assert.False(Opcje.Visible)
        Okno.Close()

        Okno = New Form1
        Okno.Show()
        Assert.True(Okno.DGV.Columns("DGV_Konto").Visible)
        Okno.Wczytaj_PLIK(IO.Path.Combine(Folder, "Dane", "import.xlsx"))
        Okno.Button_Zapisz.PerformClick()
        Assert.Equal("ZAK", Wiersze("SELECT VaN_Rejestr FROM cdn.VatNag WHERE VaN_Dokument = 'FZ/XYZ/02'")(0)(0))
        Okno.Close()
    End Sub
End Class
