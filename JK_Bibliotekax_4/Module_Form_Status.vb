''' <summary>
''' The status window: the lines of a run in order; a line starting #C is an error (red), #P a
''' warning (orange), the mark itself is not shown.
''' </summary>
Public Module Module_Form_Status
    Public Form_Status As Form
    Public RTB_Status As RichTextBox

    ''' <param name="_Wyczysc">Unused: the program passes False.</param>
    ''' <param name="_Tytul">Unused: the program passes "".</param>
    Public Sub Form_Status_Dodaj_Opis(_Opis As String, _Wyczysc As Boolean, _Tytul As String)
        If Form_Status Is Nothing OrElse Form_Status.IsDisposed Then
            Form_Status = New Form With {.Text = "Status", .Size = New Size(600, 400)}
            RTB_Status = New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}
            Form_Status.Controls.Add(RTB_Status)
        End If
        Form_Status.Show()
        Dim Kolor As Color = Color.Black
        If _Opis.StartsWith("#C") Then
            Kolor = Color.Red
        ElseIf _Opis.StartsWith("#P") Then
            Kolor = Color.DarkOrange
        End If
        If Kolor <> Color.Black Then _Opis = _Opis.Substring(2)
        Dim Poczatek As Integer = RTB_Status.TextLength
        RTB_Status.AppendText(_Opis & vbLf)
        RTB_Status.Select(Poczatek, _Opis.Length)
        RTB_Status.SelectionColor = Kolor
        RTB_Status.Select(RTB_Status.TextLength, 0)
    End Sub
End Module
