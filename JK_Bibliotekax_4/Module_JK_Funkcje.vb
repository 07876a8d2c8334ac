Imports System.Text

Public Module Module_JK_Funkcje

    ''' <summary>Encodes the text with the key; there is no decoding here.</summary>
    Public Function JK_Kr(_Tekst As String, _Koduj As Boolean, _Klucz As String) As String
        If Not _Koduj Then Throw New NotSupportedException("JK_Kr only encodes.")
        Dim Bajty() As Byte = Encoding.UTF8.GetBytes(_Tekst)
        Dim Klucz() As Byte = Encoding.UTF8.GetBytes(_Klucz & "JK")
        For i As Integer = 0 To Bajty.Length - 1
            Bajty(i) = Bajty(i) Xor Klucz(i Mod Klucz.Length) Xor CByte(i And 255)
        Next
        Return Convert.ToBase64String(Bajty)
    End Function

    ''' <summary>Every button on the control shows its flat border while the mouse is over it.</summary>
    Public Sub JK_Dodaj_Handler_MouseEnter_Leave(_Kontrolka As Control)
        For Each c As Control In _Kontrolka.Controls
            If TypeOf c Is Button Then
                Dim Przycisk As Button = c
                Dim Styl As FlatStyle = Przycisk.FlatStyle
                AddHandler Przycisk.MouseEnter, Sub() Przycisk.FlatStyle = FlatStyle.Flat
                AddHandler Przycisk.MouseLeave, Sub() Przycisk.FlatStyle = Styl
            End If
            JK_Dodaj_Handler_MouseEnter_Leave(c)
        Next
    End Sub

    ''' <summary>Lets the window process what is pending.</summary>
    Public Sub JK_DoEvents()
        Application.DoEvents()
    End Sub

    Public Sub JK_Redukuj_Pamiec()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    ''' <summary>The text, ending with the character.</summary>
    Public Function JK_LastChar(_Tekst As String, _Znak As String) As String
        Return If(_Tekst.EndsWith(_Znak), _Tekst, _Tekst & _Znak)
    End Function

End Module

''' <summary>The progress window: the program creates it and calls nothing of it.</summary>
Public Class JK_Progress
    Inherits Form
End Class
