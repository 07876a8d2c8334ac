Imports Microsoft.Win32

''' <summary>
''' The program's settings, kept as texts in the registry under one key for the program.
''' </summary>
Public Module JK_Rejestry
    ''' <summary>True: the settings are kept per user; else for the whole machine.</summary>
    Public JK_Rejestry_CurrentUser As Boolean = False
    ''' <summary>The program's key.</summary>
    Public ReadOnly JK_Rejestry_Klucz As String = "Software\JK\" & Application.ProductName

    ''' <param name="_Wspolny">True: the machine's value, whatever JK_Rejestry_CurrentUser says.</param>
    Private Function Klucz(_Wspolny As Boolean) As RegistryKey
        Dim Galaz As RegistryKey = If(JK_Rejestry_CurrentUser And Not _Wspolny, Registry.CurrentUser, Registry.LocalMachine)
        Return Galaz.CreateSubKey(JK_Rejestry_Klucz)
    End Function

    ''' <summary>The stored text, "" when there is none.</summary>
    Public Function Rejestr_Odczytaj(_Nazwa As String, _Wspolny As Boolean) As Object
        Using k As RegistryKey = Klucz(_Wspolny)
            Return k.GetValue(_Nazwa, "").ToString
        End Using
    End Function

    Public Sub Rejestr_Zapisz(_Nazwa As String, _Wartosc As Object, _Wspolny As Boolean)
        Using k As RegistryKey = Klucz(_Wspolny)
            k.SetValue(_Nazwa, _Wartosc & "")
        End Using
    End Sub
End Module

''' <summary>
''' The program's parameters: each is written with its default when it has no value yet, and listed,
''' with its group and allowed values, in the options panel.
''' </summary>
Public Module MyApp_Par_Dodatkowe
    Public Class Parametr
        Public Nazwa As String
        Public Domyslna As String
        Public Grupa As String
        ''' <summary>The allowed values; Nothing: any text.</summary>
        Public Wartosci() As String
    End Class

    Public ReadOnly Parametry As New List(Of Parametr)

    Public Sub AddNew(_Nazwa As String, _Domyslna As String, _Grupa As String, _Wartosci() As String)
        Parametry.RemoveAll(Function(p) p.Nazwa = _Nazwa)
        Parametry.Add(New Parametr With {.Nazwa = _Nazwa, .Domyslna = _Domyslna, .Grupa = _Grupa, .Wartosci = _Wartosci})
        If Rejestr_Odczytaj(_Nazwa, False).ToString = "" Then
            Rejestr_Zapisz(_Nazwa, _Domyslna, False)
        End If
    End Sub
End Module
