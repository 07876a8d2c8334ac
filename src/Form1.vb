' Loads VAT documents from the first sheet of a spreadsheet and writes each one as a VAT register
' record through the CDN COM objects. Wczytaj_PLIK fills a DataTable for the grid and groups its
' rows by document number into JK_Dokumenty. Only a load that finds at least one document enables
' Button_Zapisz. Button_Zapisz_Click calls Zapisz_XLS, which logs in, runs Dodaj_Vat over
' JK_Dokumenty and then logs out in a Finally. Dodaj_Vat reads its settings from JK_Rejestry under
' the names the constructor registers, then builds, checks and saves one record per document,
' reporting failures and moving on to the next. Changing the date filter, its dates or its options
' disables the button until a file is read again.
Imports JK_Bibliotekax_4.JK_Module_Optima
Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.JK_Struktury
Imports JK_Bibliotekax_4
Imports CDNBase


Public Class Form1
    Public GenerujDokumenty_BLAD As Boolean = False
    Public JK_Progres As New JK_Progress
    Public _load As Boolean = True
    Public _Pobieraj_Rachunki_BialaLista As Boolean = False

    ''' <summary>
    ''' Replaced only when Wczytaj_PLIK finishes with at least one document, so a failed or empty
    ''' load keeps the previous set; Dodaj_Vat reads it and never changes the list itself.
    ''' </summary>
    Private JK_Dokumenty As New JK_Struktury.Dokumenty_VAT_Class   'tablica dokumentow Vat


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SS_Dolny.Visible = True
        SS_Gorny.Visible = True
        TSL_Status.TextAlign = ContentAlignment.MiddleLeft
        TSL_Status.DisplayStyle = ToolStripItemDisplayStyle.Text
        TSL_Status.Font = New Font("Arial", 8)


        _Czy_Wersja_Demo = _Czy_Wersja_Demo

        JK_Rejestry.Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & 12345, True, ""), True, ""), False)

        '--------------------------------------------------------------------------------------------------------
        _load = False


        ' Lists only active rate types and leaves out the '<-->' and '<NIE>' symbols. The user
        ' sees "[symbol] name", while SelectedValue gives the bare symbol that Dodaj_Vat looks up
        ' in CDN.TypyKursowWalut.
        ComboBox_Waluta.DataSource = Tabela_Select("WKu_Symbol, '[' + WKu_Symbol + '] ' + WKu_Nazwa as WKu_Nazwa", _
                                                   "cdn.WalKursy", "WKu_NieAktywny=0 and WKu_Symbol<>'<-->' and WKu_Symbol <> '<NIE>'", "'[' + WKu_Symbol + '] ' + WKu_Nazwa", True, 0)
        ComboBox_Waluta.DisplayMember = "WKu_Nazwa"
        ComboBox_Waluta.ValueMember = "WKu_Symbol"

        TSL_Status.Visible = True
        TSL_Status.Text = ""

        ' Each grid column is bound by name to a column of the loaded sheet, so the file's header
        ' row must use these exact names (Akronim, Nip, Dokument, Netto, Vat, Konto, DataDok) for
        ' the values to show.
        DGV.Columns("DGV_Akronim").DataPropertyName = "Akronim"
        DGV.Columns("DGV_NIP").DataPropertyName = "Nip"
        DGV.Columns("DGV_Dokument").DataPropertyName = "Dokument"
        DGV.Columns("DGV_Netto").DataPropertyName = "Netto"
        DGV.Columns("DGV_VAT").DataPropertyName = "Vat"
        DGV.Columns("DGV_Konto").DataPropertyName = "Konto"
        DGV.Columns("DGV_DATA").DataPropertyName = "DataDok"

        ' The Konto column stays visible only when the parameter reads "TAK" after trimming and
        ' upper-casing; any other value, including an empty one, hides it.
        If JK_Rejestry.Rejestr_Odczytaj("Czy jest obsługa kont po stronie XL-a <Tak/Nie>", False).ToString.ToUpper.Trim <> "TAK" Then
            DGV.Columns("DGV_Konto").Visible = False
        End If

        ' Read once when the form loads, unlike the settings Dodaj_Vat reads on every run, so
        ' changing this parameter has no effect on an import until the form is loaded again.
        _Pobieraj_Rachunki_BialaLista = JK_Rejestry.Rejestr_Odczytaj("Pobieraj Rachunki z Białej listy", False).ToString.Trim.ToUpper = "TAK"

    End Sub

    ''' <summary>
    ''' Turns every loaded document into one record from CDN.RejestryVat, using settings read at the
    ''' start of each call. Each document is handled in its own Try, so a failure is reported and
    ''' the loop goes on with the next one. A document that was not saved stays out of the register.
    ''' </summary>
    Public Sub Dodaj_Vat()
        '-------------------------------------------------------------------------------------------------
        Dim _NiePodlegaVatStatus As List(Of String)
        '-------------------------------------------------------------------------------------------------
        Dim _Czy_Stala_Grupa As Boolean
        Dim _Grupa_Symbol As String
        '-------------------------------------------------------------------------------------------------
        Dim _Czy_Stałe_Konta As Boolean
        Dim _Konto_Odbiorca As String
        Dim _Konto_Dostawca As String
        '-------------------------------------------------------------------------------------------------
        Dim _Czy_Stala_Kategoria As Boolean
        Dim _Kategoria As String
        '-------------------------------------------------------------------------------------------------


        If JK_Dokumenty.Lenght > 0 Then

            ' When the list is empty the whole block is skipped and only the closing status text
            ' is set.
            JK_Bibliotekax_4.Module_Form_Status.Form_Status_Dodaj_Opis(IIf(_Czy_Wersja_Demo = True, "#C", "") & "Liczba dokumentów do przeniesienia: " & JK_Dokumenty.Lenght & IIf(_Czy_Wersja_Demo = True, " - wersja DEMO przenosi max 5 dokumentów.", ""), False, "")
            '---------------------------------------------------------------------------------------------------------------------------------------------------------------
            'dane domyslne
            '---------------------------------------------------------------------------------------------------------------------------------------------------------------

            Dim _PobieraRejestr_z_numeru_dokumentu As Boolean = JK_Rejestry.Rejestr_Odczytaj("Pobieraj rejestry VAT z numeru dokumentu", False).ToString.Trim.ToUpper = "TAK"
            Dim _Rejestr_ZnakPodzialu As String = JK_Rejestry.Rejestr_Odczytaj("Znak podziału numeru dokumentu", False).ToString.Trim
            ' The stored text is converted to Integer here, so the parameter must hold a whole
            ' number. Otherwise the conversion throws before any document is handled.
            Dim _RejestrVat_NrSekcji As Integer = JK_Rejestry.Rejestr_Odczytaj("Numer sekcji z numeru dokumentu", False).ToString.Trim
            Dim _Rejestr_Sprzedazy_Dom As String = JK_Rejestry.Rejestr_Odczytaj("Domyślny rejestr sprzedaży", False).ToString.Trim
            Dim _Rejestr_Zakupu_Dom As String = JK_Rejestry.Rejestr_Odczytaj("Domyślny rejestr zakupu", False).ToString.Trim
            ' Maps "TAK" to 1 and anything else to 0. The value goes to TrybNettoVAT, and only for
            ' documents in a currency other than PLN.
            Dim _RodzajNaliczeniaVATdoWal_ As Integer = IIf(JK_Rejestry.Rejestr_Odczytaj("Płatność VAT w PLN", False).ToString.Trim.ToUpper = "TAK", 1, 0)
            ' When this is on, every line gets Odliczenia = 1 and the value from the file is
            ' ignored.
            Dim _Czy_Uwez_W_PROPORCJI_VAT_Dom As Boolean = JK_Rejestry.Rejestr_Odczytaj("Domyślnie ustawiać Uwzględniaj w proporcji na TAK?", False).ToString.Trim.ToUpper = "TAK"
            Dim _Domyslna_FormaP As String = JK_Rejestry.Rejestr_Odczytaj("Domyślna forma płatności", False).ToString.Trim
            '-------------------------------------------------------------------------------------------------------------
            _Czy_Stala_Grupa = JK_Rejestry.Rejestr_Odczytaj("Czy ustawiać stałą grupę kontrahenta", False).ToString.Trim.ToUpper = "TAK"
            _Grupa_Symbol = JK_Rejestry.Rejestr_Odczytaj("Stała grupa kontrahenta", False)
            '-------------------------------------------------------------------------------------------------------------
            _Czy_Stałe_Konta = JK_Rejestry.Rejestr_Odczytaj("Czy ustawiać konta kontrahenta", False).ToString.Trim.ToUpper = "TAK"
            _Konto_Odbiorca = JK_Rejestry.Rejestr_Odczytaj("Konto kontrahenta - Odbiorca", False)
            _Konto_Dostawca = JK_Rejestry.Rejestr_Odczytaj("Konto kontrahenta - Dostawca", False)
            '-------------------------------------------------------------------------------------------------------------
            _Czy_Stala_Kategoria = JK_Rejestry.Rejestr_Odczytaj("Czy ustawiać stałą kategorię dokumentu", False).ToString.Trim.ToUpper = "TAK"
            _Kategoria = JK_Rejestry.Rejestr_Odczytaj("Stała kategoria dokumentu", False)
            '--------
            'Formy płatności ustawiające Status: Nie podlega
            '--------
            _NiePodlegaVatStatus = New List(Of String)
            ' The whole setting is trimmed and upper-cased before it is split on commas, so
            ' "PayU,Karta,Gotówka" becomes PAYU, KARTA and GOTÓWKA. Spaces after a comma stay in
            ' the following entry, and repeated entries are added only once.
            For Each FormaPlatnosci_txt As String In JK_Rejestry.Rejestr_Odczytaj("Formy płatności ustawiające Status: Nie podlega (rodzielone przecinkiem)", False).ToString.Trim.ToUpper.Split(",")
                If Not _NiePodlegaVatStatus.Contains(FormaPlatnosci_txt) Then
                    _NiePodlegaVatStatus.Add(FormaPlatnosci_txt)
                End If
            Next


            Dim VatSch As CDNRVAT.VATClass

            Dim licznik As Integer = 0

            '--------
            'pobranie listy grup
            '--------
            Dim Grupy_TBL As DataTable = Tabela_Select("Gru_Typ, Gru_Nazwa", "CDN.Grupy", "Gru_Typ in (1,2) ", "", False, 0)            '2: kontrahent, 1: Ewidencja vat
            '---------------------------------------------------------------------------------------------------------------------------------------------------------------

            For Each _DokumentVat As JK_Struktury.Dokument_VAT_Class In JK_Dokumenty.Dokumenty_VAT
                ' The counter goes up before the Try, so documents that fail still count towards
                ' the demo limit of five. The sixth document ends the loop.
                licznik += 1
                If _Czy_Wersja_Demo = True And licznik > 5 Then
                    Exit For
                End If
                Try
                    ' Every document gets a fresh session from JK_OPT_Login. The record, its
                    ' contractor and the lookups below all belong to that session, and only its
                    ' Save calls write anything. A document that throws before saving leaves
                    ' nothing behind.
                    JK_OPT_Sesja = JK_OPT_Login.CreateSession()
                    Dim Podmiot_Optima As CDNHeal.Kontrahent

                    Form_Status_Dodaj_Opis("Generuję zapisy vat dla: " & _DokumentVat.Podmiot.Kod & _
                                                     " Nr dokumentu: " & _DokumentVat.NrDokumentu, False, "")
                    TSL_Status.Text = "Generuję zapisy vat dla: " & _DokumentVat.Podmiot.Kod & vbCrLf & " Nr dokumentu: " & _DokumentVat.NrDokumentu
                    My.Application.DoEvents()

                    ' Each document gets a new record from AddNew in the current session.
                    VatSch = JK_OPT_Sesja.CreateObject("CDN.RejestryVat").AddNew
                    VatSch.JPK_FA = _DokumentVat.JPK_FA
                    VatSch.Dokument = _DokumentVat.NrDokumentu & ""
                    VatSch.Typ = _DokumentVat.TypRejestru

                    'pobieranie rejestru przez numeru dokumentu
                    If _PobieraRejestr_z_numeru_dokumentu Then
                        ' With the defaults "/" and section 2, a number such as "FV/SPRZ/15"
                        ' splits into FV, SPRZ and 15, and index 1 picks "SPRZ". A number with
                        ' fewer sections than the setting asks for throws an index error, which
                        ' the outer Catch reports, skipping the document.
                        Dim Dok_tmp() As String = VatSch.Dokument.Split(_Rejestr_ZnakPodzialu)

                        ' The match needs both the document's register type and the section text
                        ' as a group name. Single quotes are doubled so the text stays inside the
                        ' DataTable filter literal.
                        Dim Grupy_ROW() As DataRow = Grupy_TBL.Select(" Gru_Typ = " & _DokumentVat.TypRejestru & " and Gru_Nazwa = '" & Dok_tmp(_RejestrVat_NrSekcji - 1).Replace("'", "''") & "' ")

                        If Grupy_ROW.Length > 0 Then
                            VatSch.Rejestr = Dok_tmp(_RejestrVat_NrSekcji - 1)
                        Else
                            ' An unknown register symbol is not an error. The default sales or
                            ' purchase register is used instead, and a message is logged.
                            Form_Status_Dodaj_Opis("#PBrak rejestru " & IIf(_DokumentVat.TypRejestru = JK_Struktury.Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT, "sprzedaży", "zakupu") & " o symbolu: " & Dok_tmp(_RejestrVat_NrSekcji - 1) & " użyję wartości domyślnej!", False, "")
                            If _DokumentVat.TypRejestru = JK_Struktury.Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT Then
                                VatSch.Rejestr = _Rejestr_Sprzedazy_Dom
                            Else
                                VatSch.Rejestr = _Rejestr_Zakupu_Dom
                            End If
                        End If
                    Else
                        VatSch.Rejestr = _DokumentVat.Rejestr
                    End If
                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'kontrahent
                    '------------------------------
                    If (_DokumentVat.Podmiot.Kod & "").Trim.ToUpper = "JEDNORAZOWY" Then
                        _DokumentVat.Podmiot.Kod = "!NIEOKRESLONY!"
                        Podmiot_Optima = JK_Module_Optima.JK_OPT_Dodaj_KNT_dla_VAT(JK_OPT_Login, JK_OPT_Sesja, VatSch, True, _DokumentVat.Podmiot)
                    Else
                        Podmiot_Optima = JK_Module_Optima.JK_OPT_Dodaj_KNT_dla_VAT(JK_OPT_Login, JK_OPT_Sesja, VatSch, False, _DokumentVat.Podmiot)
                    End If

                    If _Pobieraj_Rachunki_BialaLista Then
                        ' Only the exact text "Czynny" sets 1; an empty or any other value sets 0.
                        Podmiot_Optima.PodatekVAT = IIf(_DokumentVat.Podmiot.CzynnyVAT.CzynnyVAT & "" = "Czynny", 1, 0)
                    End If
                    If _Czy_Stala_Grupa Then
                        Podmiot_Optima.Grupa = _Grupa_Symbol
                    End If
                    If _Czy_Stałe_Konta Then
                        Podmiot_Optima.KontoOdb = _Konto_Odbiorca
                        Podmiot_Optima.KontoDost = _Konto_Dostawca
                    End If

                    ' An unnamed contractor is not attached to the record, but its NipE is still
                    ' copied onto it on the next line.
                    If Not (_DokumentVat.Podmiot.Kod = "!NIEOKRESLONY!") Then
                        VatSch.Podmiot = Podmiot_Optima
                    End If
                    VatSch.NipE = Podmiot_Optima.NipE

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'forma platnosci
                    '------------------------------   
                    If Not _DokumentVat.FormaPlatnosci.Trim = "" Then
                        Try
                            VatSch.FormaPlatnosci = JK_OPT_Sesja.CreateObject("CDN.FormyPlatnosci").Item("FPl_Nazwa='" & _DokumentVat.FormaPlatnosci.Replace("'", "''") & "'")
                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#PBrak formy płatności: " & _DokumentVat.FormaPlatnosci & " zostanie pobrana domyśla.", False, "")
                            VatSch.FormaPlatnosci = JK_OPT_Sesja.CreateObject("CDN.FormyPlatnosci").Item("FPl_Nazwa='" & _Domyslna_FormaP.Replace("'", "''") & "'")
                        End Try
                    End If

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'data termin zapłaty
                    '-------------------------
                    VatSch.Termin = _DokumentVat.Termin

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'data zapisu
                    '------------------------------
                    If _DokumentVat.TypRejestru = JK_Struktury.Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT Then
                        VatSch.DataZap = _DokumentVat.DataWystawienia
                        VatSch.DataOpe = _DokumentVat.DataOperacji
                        VatSch.DataWys = _DokumentVat.DataWystawienia
                    Else
                        If CheckBox2.Checked = True Then
                            VatSch.DataZap = Format(DateTimePicker1.Value, "yyyy-MM-dd")
                        Else
                            VatSch.DataZap = _DokumentVat.DataWystawienia
                        End If
                        VatSch.DataOpe = _DokumentVat.DataOperacji
                        VatSch.DataWys = _DokumentVat.DataWystawienia
                    End If

                    VatSch.Export = _DokumentVat.RodzajTransakcji

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'waluta
                    '-------------------------
                    If Not (_DokumentVat.Waluta & "").Trim = "" And Not (_DokumentVat.Waluta & "").Trim = "PLN" Then
                        ' The currency symbol from the file must exist in CDN.Waluty. A failed
                        ' lookup throws, and the outer Catch reports it and skips the document.
                        Dim _Waluta As CDNHeal.Waluta = JK_OPT_Sesja.CreateObject("CDN.Waluty").Item("WNa_Symbol='" & _DokumentVat.Waluta.Trim.Replace("'", "''") & "'")
                        VatSch.Waluta = _Waluta
                        VatSch.WalutaDoVAT = _Waluta
                        VatSch.TrybNettoVAT = _RodzajNaliczeniaVATdoWal_
                        ' A manual rate always uses the "<-->" rate type. Otherwise the type is
                        ' the symbol chosen in ComboBox_Waluta, and if nothing is selected,
                        ' calling ToString on the missing value throws and the document is
                        ' skipped.
                        Dim _TypKursu As Object = JK_OPT_Sesja.CreateObject("CDN.TypyKursowWalut").Item("WKu_Symbol='" & If(CheckBox_Kurs_Reczny.Checked = True, "<-->", ComboBox_Waluta.SelectedValue.ToString.Trim.Replace("'", "''")) & "'")

                        VatSch.TypKursuWaluty = _TypKursu
                        VatSch.TypKursuWalutyDoVAT = _TypKursu
                        ' The recalculation runs first, after the currency and rate type are set,
                        ' and again after the file's rates are applied. A zero KursL or KursM in
                        ' the file keeps whatever the first recalculation left.
                        VatSch.PrzeliczPoZmianieWaluty("Waluta")


                        ' DataKur is taken from the file only when the manual-rate box is checked;
                        ' otherwise the record keeps its own.
                        If CheckBox_Kurs_Reczny.Checked = False Then
                        Else
                            VatSch.DataKur = _DokumentVat.DataKursu
                        End If

                        If Not _DokumentVat.KursLicznik = 0 Then
                            VatSch.KursL = _DokumentVat.KursLicznik  'Kurs licznik
                        Else
                        End If

                        If Not _DokumentVat.KursMianownik = 0 Then
                            VatSch.KursM = _DokumentVat.KursMianownik  'Kurs mianownik
                        Else
                        End If

                        VatSch.PrzeliczPoZmianieWaluty("Waluta")
                    End If
                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'kategoria
                    '------------------------------
                    If _Czy_Stala_Kategoria Then
                        Try
                            VatSch.Kategoria = JK_OPT_Sesja.CreateObject("CDN.Kategorie").Item("Kat_KodSzczegol='" & _Kategoria.Replace("'", "''") & "'")
                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#PBrak kategorii: " & _Kategoria & vbCrLf & ex.Message, False, "")
                        End Try
                    Else
                        If Not (_DokumentVat.Kategoria & "").Trim = "" Then
                            Try
                                VatSch.Kategoria = JK_OPT_Sesja.CreateObject("CDN.Kategorie").Item("Kat_KodSzczegol='" & _DokumentVat.Kategoria.Replace("'", "''") & "'")
                            Catch ex As Exception
                                Form_Status_Dodaj_Opis("#PBrak kategorii: " & _DokumentVat.Kategoria & vbCrLf & ex.Message, False, "")
                            End Try
                        End If
                    End If

                    If Not (_DokumentVat.Kategoria_Opis & "").Trim = "" Then
                        VatSch.KategoriaOpis = _DokumentVat.Kategoria_Opis.Trim()
                    End If
                    If _DokumentVat.Korekta = JK_Struktury._Tak_Nie.Tak Then
                        VatSch.Korekta = 1
                    End If
                    ' A non-empty KorektaDo marks the record as a correction even when the Korekta
                    ' column did not say "TAK".
                    If Not (_DokumentVat.KorektaDo & "").Trim = "" Then
                        VatSch.Korekta = 1
                        VatSch.KorektaDo = _DokumentVat.KorektaDo
                    End If

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'tworzenie elementow VAT
                    '-----------------------------
                    For Each Element_VAT As JK_Struktury.Dokument_VAT_Class.Pozycja In _DokumentVat.Pozycje
                        Dim VatElement_Ex As CDNRVAT.VATElement = VatSch.Elementy.AddNew
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'kategoria
                        '------------------------------
                        If Not (Element_VAT.Kategoria & "").Trim = "" Then
                            Try
                                VatElement_Ex.Kategoria = JK_OPT_Sesja.CreateObject("CDN.Kategorie").Item("Kat_KodSzczegol='" & Element_VAT.Kategoria.Trim.Replace("'", "''") & "'")
                            Catch ex As Exception
                                Form_Status_Dodaj_Opis("#PBrak kategorii: " & Element_VAT.Kategoria.Trim & vbCrLf & ex.Message, False, "")
                            End Try
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'dodawanie kategorii 2
                        '-------------------------------
                        If Not (Element_VAT.Kategoria2 & "").Trim = "" Then
                            Try
                                VatElement_Ex.Kategoria2 = JK_OPT_Sesja.CreateObject("CDN.Kategorie").Item("Kat_KodSzczegol='" & Element_VAT.Kategoria2.Trim.Replace("'", "''") & "'")
                            Catch ex As Exception
                                Form_Status_Dodaj_Opis("#PBrak kategorii: " & Element_VAT.Kategoria2.Trim & vbCrLf & ex.Message, False, "")
                            End Try
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'stawka  
                        '-----------------------------
                        If Not ((Element_VAT.StawkaVAT & "").Trim = "") Then
                            VatElement_Ex.Stawka = Element_VAT.StawkaVAT
                            VatElement_Ex.Flaga = Element_VAT.StawkaVAT_Flaga
                        End If 'staw VAT
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'odliczenia
                        '-----------------
                        If _Czy_Uwez_W_PROPORCJI_VAT_Dom Then
                            VatElement_Ex.Odliczenia = 1
                        Else
                            VatElement_Ex.Odliczenia = Element_VAT.Odliczenia
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'rodzaj zakupu
                        '--------------------
                        If _DokumentVat.TypRejestru = JK_Struktury.Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT Then
                        Else
                            VatElement_Ex.RodzajZakupu = Element_VAT.RodzajZakupu
                        End If

                        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                        'kwoty
                        '-----------------
                        If Not Element_VAT.Netto_Wal = 0 Then
                            VatElement_Ex.Netto = Element_VAT.Netto_Wal
                        Else
                            If Not Element_VAT.Netto = 0 Then
                                VatElement_Ex.Netto = Element_VAT.Netto
                            End If
                        End If

                        If Not Element_VAT.VAT_Wal = 0 Then
                            VatElement_Ex.VAT = Element_VAT.VAT_Wal
                        Else
                            If Not Element_VAT.VAT = 0 Then
                                VatElement_Ex.VAT = Element_VAT.VAT
                            End If
                        End If

                        ' For a foreign currency, the plain Netto and VAT columns become the Sys
                        ' amounts of the line, both for the amount and for VAT.
                        If Not (_DokumentVat.Waluta & "").Trim = "" And Not (_DokumentVat.Waluta & "").Trim = "PLN" Then
                            VatElement_Ex.NettoSys = Element_VAT.Netto
                            VatElement_Ex.NettoSysDoVAT = Element_VAT.Netto
                            VatElement_Ex.VATSys = Element_VAT.VAT
                            VatElement_Ex.VATSysDoVAT = Element_VAT.VAT

                        End If
                    Next 'VAT			

                    '---------------------------------------------------------------------------------------------------------------------------------------------------------------
                    'zapisywanie tabeli Vat 
                    '-----------------------------

                    JK_DoEvents()

                    ' An empty string means no duplicate was found. It is also the result when the
                    ' check is switched off, so those records are always saved.
                    Dim _Duplikaty_ID As String = ""

                    If Module_KNT.Sprawdz_Duplikat_VAT.Trim.ToUpper = "TAK" Then
                        _Duplikaty_ID = VatSch.SprawdzDuplikatVATEx(0)
                    End If

                    If _Duplikaty_ID = "" Then
                        Try
                            ' Both flags are set before the first Save, so the record is stored
                            ' with settlements blocked and without a generated payment.
                            VatSch.BlokujRozliczenia = 1
                            VatSch.PlatnoscDokumentu.BlokadaGeneracjiPlatnosciPrzyZapisie = 1
                            JK_OPT_Sesja.Save()

                            ' JPK codes are added only once the record has been saved, followed by
                            ' a second Save. If that second Save throws, the record from the first
                            ' Save remains and only the error message is logged.
                            If Not IsNothing(_DokumentVat.JPK_Kody) Then
                                If _DokumentVat.JPK_Kody.Length > 0 Then
                                    For Each _jp_ As JK_Struktury.JPK_Kod_Class In _DokumentVat.JPK_Kody
                                        VatSch.DodajKodJPKV7Bezwarunkowo(_jp_.Kod)
                                    Next
                                    JK_OPT_Sesja.Save()
                                End If
                            End If

                            JK_DoEvents()
                        Catch ex As Exception
                            Form_Status_Dodaj_Opis("#C" & ex.Message, False, "")
                        End Try
                    Else
                        ' The text returned by the duplicate check is placed directly inside an IN
                        ' list, so that it can look up the Lp and number of each matching record
                        ' for the message.
                        Dim dt As DataTable = Tabela_Select("VaN_Lp, VaN_Dokument", "cdn.VatNag", "VaN_VaNID in (" & _Duplikaty_ID & ")", "", False, 0)

                        Dim _Duplikaty_Opis As String = ""

                        For Each row As DataRow In dt.Rows
                            _Duplikaty_Opis = _Duplikaty_Opis & "Lp VAT2: " & row("VaN_Lp").ToString.Trim & " dokument: " & row("VaN_Dokument").Trim
                            _Duplikaty_Opis = _Duplikaty_Opis & " , "
                        Next

                        Form_Status_Dodaj_Opis("#CBłąd generowania zapisu VAT! - (" & VatSch.Dokument & ") duplikacja z dokumentem(ami): " & _Duplikaty_Opis, False, "")

                    End If

                    JK_Redukuj_Pamiec()

                Catch ex As Exception
                    ' The inner exception's message is added when there is one, since failures
                    ' from the COM calls may carry the useful detail there.
                    If Not IsNothing(ex.InnerException) Then
                        JK_Bibliotekax_4.Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd generowania zapisu VAT! " & vbCrLf & ex.Message & vbCrLf & ex.InnerException.Message, False, "")
                    Else
                        JK_Bibliotekax_4.Module_Form_Status.Form_Status_Dodaj_Opis("#CBłąd generowania zapisu VAT! " & vbCrLf & ex.Message, False, "")
                    End If
                End Try

            Next 'Dokument VAT

            My.Application.DoEvents()

        End If
        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
        'ustawianie pozycji po zakonczeniu ustawiania wszystkich rodzajow dokumentow
        '---------------------------------------------------------------------------------------------------------------------------------------------------------------
Koniec:

        ' This status is set whether or not there were documents to import.
        TSL_Status.Visible = True
        TSL_Status.Text = "Koniec importu."

    End Sub

    Private Sub Button_Zapisz_Click(sender As Object, e As EventArgs) Handles Button_Zapisz.Click
        ' Every step of the import, login and logout included, happens inside Zapisz_XLS.
        Zapisz_XLS()
    End Sub


    Public Sub New()
        ' Set before anything reads or registers parameters in this constructor.
        JK_Rejestry.JK_Rejestry_CurrentUser = True
        ' Wywołanie wymagane dla projektanta.
        InitializeComponent()
        '------------------------------------------------------------------------------------------------------------------------------------------------
        MyApp_Par_Dodatkowe.AddNew("Czy jest obsługa kont po stronie XL-a <Tak/Nie>", "Nie", "Filtrowanie dokumentów", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Pobieraj Rachunki z Białej listy", "Tak", "Biała lista", {"Tak", "Nie"})

        MyApp_Par_Dodatkowe.AddNew("Pobieraj rejestry VAT z numeru dokumentu", "Tak", "Rejestry VAT", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Znak podziału numeru dokumentu", "/", "Rejestry VAT", Nothing)
        MyApp_Par_Dodatkowe.AddNew("Numer sekcji z numeru dokumentu", "2", "Rejestry VAT", Nothing)
        MyApp_Par_Dodatkowe.AddNew("Domyślny rejestr sprzedaży", "SPRZEDAŻ", "Rejestry VAT", Nothing)
        MyApp_Par_Dodatkowe.AddNew("Domyślny rejestr zakupu", "ZAKUP", "Rejestry VAT", Nothing)

        MyApp_Par_Dodatkowe.AddNew("Płatność VAT w PLN", "Tak", "Rejestry VAT", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Domyślnie ustawiać Uwzględniaj w proporcji na TAK?", "Tak", "Rejestry VAT", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Sprawdz_Duplikat_VAT", "Tak", "Rejestry VAT", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Formy płatności ustawiające Status: Nie podlega (rodzielone przecinkiem)", "PayU,Karta,Gotówka", "Kasa Bank", Nothing)
        MyApp_Par_Dodatkowe.AddNew("Domyślna forma płatności", "Gotówka", "Kasa Bank", Nothing)

        MyApp_Par_Dodatkowe.AddNew("Kodowanie znaków <Windows-1250/UTF-8>", "UTF-8", "", {"Windows-1250", "UTF-8"})
        MyApp_Par_Dodatkowe.AddNew("Czy ustawiać stałą grupę kontrahenta", "Tak", "Kontrahenci", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Stała grupa kontrahenta", "Odbiorca", "Kontrahenci", Nothing)

        MyApp_Par_Dodatkowe.AddNew("Czy ustawiać konta kontrahenta", "Tak", "Kontrahenci", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Konto kontrahenta - Odbiorca", "201-1", "Kontrahenci", Nothing)
        MyApp_Par_Dodatkowe.AddNew("Konto kontrahenta - Dostawca", "202-1", "Kontrahenci", Nothing)


        MyApp_Par_Dodatkowe.AddNew("Czy ustawiać stałą kategorię dokumentu", "Tak", "Rejestry VAT", {"Tak", "Nie"})
        MyApp_Par_Dodatkowe.AddNew("Stała kategoria dokumentu", "731-01", "Rejestry VAT", Nothing)


        JK_Dodaj_Handler_MouseEnter_Leave(Me)

        '------------------------------------------------------------------------------------------------------------------------------------------------


        _Wspolpraca_Z_Optima = True
        _Wspolpraca_Z_Subiekt = False

        _Sprawdzac_Wersje = True
        _Wymus_Pobranie_Licencji = True
        Ustal_Connection(Me, "KB;KP", True)

        ' If the connection setup leaves Tag equal to False, End stops the whole application
        ' before the form is shown.
        If Me.Tag = False Then
            End
        End If


    End Sub

    ''' <summary>
    ''' Makes sure the database objects exist. The table script from sql.txt in the program folder
    ''' is wrapped in IF NOT EXISTS, keyed on the JK_XL_VATdoPliku table, so it runs at most once
    ''' per database. sql2.txt and sql3.txt run only when their view is missing from sysobjects. The
    ''' table is handled before either view.
    ''' </summary>
    Private Sub sprawdz_tabele()
        '---------------------------------------------------------------------------
        'Sprawdzanie czy sa tabelki i widoki w Baziei SQL
        '---------------------------------------------------------------------------

        Dim sr As New IO.StreamReader(JK_LastChar(My.Application.Info.DirectoryPath, "\") & "sql.txt")
        Dim str As String = ""
        Dim st2 As String

        Dim dt, dt2 As DataTable

        str = sr.ReadToEnd()
        sr.Close()


        st2 = ""
        '---------------------------------------------------------------------------
        st2 = st2 & "IF not EXISTS (SELECT * FROM sysobjects WHERE name = 'JK_XL_VATdoPliku' AND type in (N'U') )" & vbCrLf
        st2 = st2 & "begin" & vbCrLf
        st2 = st2 & str & vbCrLf
        st2 = st2 & "end" & vbCrLf
        '----------------------------------------------------------
        Tabela_WykonajPolecenie(st2, False, 0)
        '----------------------------------------------------------
        dt = Tabela_Select("*", "sysobjects", "name = 'JK_XL_VATdoPliku_View' AND type in (N'V')", "", False, 0)

        If dt.Rows.Count = 0 Then
            sr = New IO.StreamReader(JK_LastChar(My.Application.Info.DirectoryPath, "\") & "sql2.txt")
            str = sr.ReadToEnd()
            sr.Close()

            '----------------------------------------------------------
            Tabela_WykonajPolecenie(str, False, 0)
            '----------------------------------------------------------
        End If
        '---------------------------------------------------------------------------
        dt2 = Tabela_Select("*", "sysobjects", "name = 'JK_XL_VATdoPliku_View2' AND type in (N'V')", "", False, 0)

        If dt2.Rows.Count = 0 Then
            sr = New IO.StreamReader(JK_LastChar(My.Application.Info.DirectoryPath, "\") & "sql3.txt")
            str = sr.ReadToEnd()
            sr.Close()

            '----------------------------------------------------------
            Tabela_WykonajPolecenie(str, False, 0)
            '----------------------------------------------------------
        End If
        '---------------------------------------------------------------------------

    End Sub


    ''' <summary>
    ''' Creates the CDN application object and logs in with the "KB;KP" modules. Only a successful
    ''' login runs the import. The button is then disabled, so the same loaded data can't be
    ''' imported twice until Wczytaj_PLIK enables it again.
    ''' </summary>
    Private Sub Zapisz_XLS()
        '------------------------------------------------------------------------------------------------------------------------------

        Dim Appl As Object = New CDNBase.Application

        Try
        If JK_CDN_Logowanie_OPT("KB;KP", Nothing, Appl, JK_OPT_Login, False) = True Then
            Dodaj_Vat()
            Button_Zapisz.Enabled = False

        End If

        Finally
' Wylogowanie runs whether or not the login succeeded, and when the import throws.
ExitSub:
        '---------------------------------------------------------------------------
        Wylogowanie()
        '---------------------------------------------------------------------------
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Button_Zapisz.Enabled = False
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' The date picker can be used only while CheckBox2 is checked, which is also the only case
        ' in which Dodaj_Vat uses its date for purchases.
        DateTimePicker1.Enabled = CheckBox2.Checked
    End Sub

    Private Sub CheckBox_Kurs_Reczny_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Kurs_Reczny.CheckedChanged
        ' Dodaj_Vat ignores the combo when the rate is manual, so it is disabled to show that.
        If Me.CheckBox_Kurs_Reczny.Checked = True Then
            Me.ComboBox_Waluta.Enabled = False
        Else
            Me.ComboBox_Waluta.Enabled = True
        End If
    End Sub

    Private Sub Button_WczytajDane_Click(sender As Object, e As EventArgs) Handles Button_WczytajDane.Click
        JK_DoEvents()
        Wczytaj_PLIK()
    End Sub

    ''' <summary>
    ''' Reads the workbook that the user picks. A cancelled dialog changes nothing.
    ''' </summary>
    Private Sub Wczytaj_PLIK()
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Wczytaj_PLIK(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Every row of the workbook's first sheet is a VAT line, rows with the same Dokument one
    ''' document; the first row names the columns. The grid shows the rows as read and import is
    ''' enabled. A workbook with no document changes nothing; one that can't be read is reported.
    ''' </summary>
    Public Sub Wczytaj_PLIK(_Plik As String)
        ' Both objects are built locally and reach the form only at the end. A failure part-way
        ' through therefore leaves the grid and JK_Dokumenty as they were.
        Dim Tabela As New DataTable
        Dim Dokumenty As New JK_Struktury.Dokumenty_VAT_Class
        Try
            ' The configured encoding is passed as ExcelDataReader's FallbackEncoding. An unknown
            ' encoding name throws here, and the failure is reported as an unreadable file.
            Dim Kodowanie As System.Text.Encoding = System.Text.Encoding.GetEncoding(JK_Rejestry.Rejestr_Odczytaj("Kodowanie znaków <Windows-1250/UTF-8>", False).ToString.Trim)
            Using Plik As IO.Stream = IO.File.OpenRead(_Plik),
                  Arkusz As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(Plik, New ExcelDataReader.ExcelReaderConfiguration With {.FallbackEncoding = Kodowanie})
                ' The first row becomes the column names. An empty header cell gets a default
                ' column name. A repeated header name makes Columns.Add throw, and the whole load
                ' is reported as failed.
                If Arkusz.Read() Then
                    For i As Integer = 0 To Arkusz.FieldCount - 1
                        Tabela.Columns.Add(Arkusz.GetValue(i) & "", GetType(Object))
                    Next
                End If
                While Arkusz.Read()
                    Dim Wiersz As DataRow = Tabela.NewRow
                    For i As Integer = 0 To Tabela.Columns.Count - 1
                        ' Cells with no value are stored as DBNull, so the helpers below read them
                        ' as empty text.
                        Wiersz(i) = If(Arkusz.GetValue(i), DBNull.Value)
                    Next
                    Tabela.Rows.Add(Wiersz)
                End While
            End Using

            For Each Wiersz As DataRow In Tabela.Rows
                ' Tekst returns "" for a missing column or an empty cell. Liczba and Data return 0
                ' and Date's default value for those. Any other text goes through CDec or CDate,
                ' so one cell that isn't a number or a date aborts the whole load.
                Dim Tekst As Func(Of String, String) = Function(_Kolumna As String) If(Tabela.Columns.Contains(_Kolumna), Wiersz(_Kolumna) & "", "").Trim
                Dim Liczba As Func(Of String, Decimal) = Function(_Kolumna As String) If(Tekst(_Kolumna) = "", 0D, CDec(Wiersz(_Kolumna)))
                Dim Data As Func(Of String, Date) = Function(_Kolumna As String) If(Tekst(_Kolumna) = "", Nothing, CDate(Wiersz(_Kolumna)))
                Dim NrDokumentu As String = Tekst("Dokument")
                ' Rows without a document number are left out of the documents but stay in the
                ' grid, because the grid is bound to the whole table.
                If NrDokumentu = "" Then Continue For

                ' Header fields, contractor included, come from the first row of each document
                ' number. Later rows with the same number only add lines, so differing header
                ' values on them are ignored.
                Dim Dokument As JK_Struktury.Dokument_VAT_Class = Dokumenty.Dokumenty_VAT.Find(Function(d) d.NrDokumentu = NrDokumentu)
                If Dokument Is Nothing Then
                    Dokument = New JK_Struktury.Dokument_VAT_Class With {
                        .NrDokumentu = NrDokumentu, .Rejestr = Tekst("Rejestr"), .JPK_FA = Liczba("JPK_FA"),
                        .TypRejestru = IIf(Tekst("Typ").ToUpper = "Z", JK_Struktury.Dokument_VAT_Class._TypRejestru.Zakup_VAT, JK_Struktury.Dokument_VAT_Class._TypRejestru.Sprzadaz_VAT),
                        .FormaPlatnosci = Tekst("FormaPlatnosci"), .Termin = Data("Termin"), .DataWystawienia = Data("DataDok"),
                        .DataOperacji = Data("DataOpe"), .RodzajTransakcji = Liczba("RodzajTransakcji"), .Waluta = Tekst("Waluta"),
                        .DataKursu = Data("DataKursu"), .KursLicznik = Liczba("KursL"), .KursMianownik = Liczba("KursM"),
                        .Kategoria = Tekst("Kategoria"), .Kategoria_Opis = Tekst("KategoriaOpis"), .KorektaDo = Tekst("KorektaDo"),
                        .Korekta = IIf(Tekst("Korekta").ToUpper = "TAK", JK_Struktury._Tak_Nie.Tak, JK_Struktury._Tak_Nie.Nie),
                        .JPK_Kody = (From Kod As String In Tekst("KodyJPK").Split(","c) Where Kod.Trim <> ""
                                     Select New JK_Struktury.JPK_Kod_Class With {.Kod = Kod.Trim}).ToArray}
                    Dokument.Podmiot.Kod = Tekst("Akronim")
                    Dokument.Podmiot.NIP = Tekst("Nip")
                    Dokument.Podmiot.Nazwa = Tekst("Nazwa")
                    Dokument.Podmiot.CzynnyVAT.CzynnyVAT = Tekst("CzynnyVAT")
                    Dokumenty.Dokumenty_VAT.Add(Dokument)
                End If
                Dokument.Pozycje.Add(New JK_Struktury.Dokument_VAT_Class.Pozycja With {
                    .StawkaVAT = Tekst("Stawka"), .StawkaVAT_Flaga = Liczba("Flaga"), .Netto = Liczba("Netto"), .VAT = Liczba("Vat"),
                    .Netto_Wal = Liczba("NettoWal"), .VAT_Wal = Liczba("VatWal"), .Kategoria = Tekst("KategoriaPoz"),
                    .Kategoria2 = Tekst("Kategoria2"), .Odliczenia = Liczba("Odliczenia"), .RodzajZakupu = Liczba("RodzajZakupu")})
            Next
        Catch ex As Exception
            Form_Status_Dodaj_Opis("#CNie można wczytać pliku " & _Plik & ": " & ex.Message, False, "")
            Exit Sub
        End Try

        ' A sheet without any document number leaves the previous data, grid and button state
        ' unchanged.
        If Dokumenty.Lenght = 0 Then Exit Sub
        JK_Dokumenty = Dokumenty
        ' The columns defined on the grid are kept, and only the sheet columns named in their
        ' DataPropertyName appear.
        DGV.AutoGenerateColumns = False
        DGV.DataSource = Tabela
        Button_Zapisz.Enabled = True
    End Sub

    Private Sub RB_Data_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Data.CheckedChanged
        ' Each change of the date filter, its option buttons or its dates disables the import
        ' until Wczytaj_PLIK enables it again after a file has been read.
        If RB_Data.Checked = True Then
            DTP_Od.Enabled = True
            DTP_Do.Enabled = True
            Button_Zapisz.Enabled = False
        End If
    End Sub

    Private Sub RB_Nie_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Nie.CheckedChanged
        If RB_Nie.Checked = True Then
            DTP_Od.Enabled = False
            DTP_Do.Enabled = False
            Button_Zapisz.Enabled = False
        End If
    End Sub

    Private Sub RB_Tak_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Tak.CheckedChanged
        If RB_Tak.Checked = True Then
            DTP_Od.Enabled = False
            DTP_Do.Enabled = False
            Button_Zapisz.Enabled = False
        End If
    End Sub

    Private Sub DTP_Od_ValueChanged(sender As Object, e As EventArgs) Handles DTP_Od.ValueChanged
        Button_Zapisz.Enabled = False
    End Sub

    Private Sub DTP_Do_ValueChanged(sender As Object, e As EventArgs) Handles DTP_Do.ValueChanged
        Button_Zapisz.Enabled = False
    End Sub
End Class
