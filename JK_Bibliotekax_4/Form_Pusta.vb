''' <summary>
''' The base window: a top strip that opens the options, a bottom strip with the status label, and
''' the options panel, hidden until the user opens it.
''' </summary>
Public Class Form_Pusta
    Inherits Form

    Public SS_Gorny As New StatusStrip With {.Dock = DockStyle.Top, .SizingGrip = False}
    Public SS_Dolny As New StatusStrip With {.Dock = DockStyle.Bottom}
    Public TSL_Opcje As New ToolStripStatusLabel("Opcje") With {.IsLink = True}
    Public TSL_Status As New ToolStripStatusLabel With {.Spring = True}
    Public _Form_Opcje As New Form_Opcje With {.Visible = False}

    Public Sub New()
        SS_Gorny.Items.Add(TSL_Opcje)
        SS_Dolny.Items.Add(TSL_Status)
        Controls.AddRange({_Form_Opcje, SS_Gorny, SS_Dolny})
        AddHandler TSL_Opcje.Click, Sub() _Form_Opcje.Pokaz()
    End Sub
End Class

''' <summary>
''' The options panel: the parameters registered with MyApp_Par_Dodatkowe by group with their values;
''' the one chosen takes a value (one of its allowed values, where it has them) that Zapisz saves.
''' </summary>
Public Class Form_Opcje
    Inherits Panel

    Public Lista As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False, .HorizontalScrollbar = True}
    Public Wartosc As New ComboBox With {.Dock = DockStyle.Bottom}
    Public Zapisz As New Button With {.Dock = DockStyle.Bottom, .Text = "Zapisz"}
    Public Zamknij As New Button With {.Dock = DockStyle.Bottom, .Text = "Zamknij"}
    Private Parametry As New List(Of MyApp_Par_Dodatkowe.Parametr)

    Public Sub New()
        Size = New Size(420, 250)
        BorderStyle = BorderStyle.FixedSingle
        Controls.AddRange({Lista, Wartosc, Zapisz, Zamknij})
        AddHandler Lista.SelectedIndexChanged, AddressOf Lista_SelectedIndexChanged
        AddHandler Zapisz.Click, AddressOf Zapisz_Click
        AddHandler Zamknij.Click, Sub() Visible = False
    End Sub

    Public Sub Pokaz()
        Odswiez()
        Visible = True
        BringToFront()
    End Sub

    Private Sub Odswiez()
        Parametry = MyApp_Par_Dodatkowe.Parametry.OrderBy(Function(p) p.Grupa).ToList
        Lista.Items.Clear()
        For Each p As MyApp_Par_Dodatkowe.Parametr In Parametry
            Lista.Items.Add("[" & p.Grupa & "] " & p.Nazwa & " = " & Rejestr_Odczytaj(p.Nazwa, False))
        Next
    End Sub

    Private Sub Lista_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Lista.SelectedIndex < 0 Then Exit Sub
        Dim p As MyApp_Par_Dodatkowe.Parametr = Parametry(Lista.SelectedIndex)
        Wartosc.Items.Clear()
        Wartosc.DropDownStyle = If(p.Wartosci Is Nothing, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        If p.Wartosci IsNot Nothing Then Wartosc.Items.AddRange(p.Wartosci)
        Wartosc.Text = Rejestr_Odczytaj(p.Nazwa, False)
    End Sub

    Private Sub Zapisz_Click(sender As Object, e As EventArgs)
        Dim Wybrany As Integer = Lista.SelectedIndex
        If Wybrany < 0 Then Exit Sub
        Rejestr_Zapisz(Parametry(Wybrany).Nazwa, Wartosc.Text, False)
        Odswiez()
        Lista.SelectedIndex = Wybrany
    End Sub
End Class
