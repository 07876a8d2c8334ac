Imports System.Reflection
Imports Microsoft.Win32
Imports Npgsql
Imports JK_Bibliotekax_4
Imports JK_OPT_VATzPliku

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh database stand-in and settings before each window, the window as
''' the program creates it, and reads of the database and of the status window.
''' </summary>
Public Module Pomoc
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Form1 over the database stand-in loaded anew, with no settings stored, shown.</summary>
    Public Function Nowe_Okno() As Form1
        Module_JK_Tabele.Tabela_WykonajPolecenie(IO.File.ReadAllText(IO.Path.Combine(Folder, "optima.sql")), False, 0)
        Registry.CurrentUser.DeleteSubKeyTree(JK_Rejestry_Klucz, False)
        Form_Status?.Dispose()
        Dim Okno As New Form1
        Okno.Show()
        Return Okno
    End Function

    Public Function Kontrolka(Of T As Control)(_Okno As Form, _Nazwa As String) As T
        Return _Okno.Controls.Find(_Nazwa, True).Single
    End Function

    Public Function Dokumenty(_Okno As Form1) As JK_Struktury.Dokumenty_VAT_Class
        Return GetType(Form1).GetField("JK_Dokumenty", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_Okno)
    End Function

    Public Function Wiersze(_Sql As String) As DataRowCollection
        Dim Tabela As New DataTable
        Using da As New NpgsqlDataAdapter(_Sql, Configuration.ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
            da.Fill(Tabela)
        End Using
        Return Tabela.Rows
    End Function

    ''' <summary>Closes the file dialog that the button opens, as a user cancelling it.</summary>
    Public Sub Anuluj_Wybor_Pliku(_Okno As Form1)
        Dim Zegar As New Timer With {.Interval = 300}
        AddHandler Zegar.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot _Okno).ToList.ForEach(Sub(f) f.Close())
        Zegar.Start()
        _Okno.Button_WczytajDane.PerformClick()
        Zegar.Dispose()
    End Sub

    ''' <summary>The status window's lines, each with its colour's name.</summary>
    Public Function Linie_Statusu() As List(Of String)
        Dim Linie As New List(Of String)
        If Form_Status Is Nothing OrElse Form_Status.IsDisposed Then Return Linie
        Dim Poczatek As Integer = 0
        For Each Linia As String In RTB_Status.Lines
            RTB_Status.Select(Poczatek, 1)
            If Linia <> "" Then Linie.Add(RTB_Status.SelectionColor.Name & ": " & Linia)
            Poczatek += Linia.Length + 1
        Next
        Return Linie
    End Function
End Module
