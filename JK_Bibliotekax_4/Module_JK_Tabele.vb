Imports System.Configuration
Imports Npgsql

''' <summary>
''' The Optima company database: its connection (the setting "Optima" in App.config) and the queries
''' that the program runs on it.
''' </summary>
Public Module Module_JK_Tabele

    Private Function Polacz() As NpgsqlConnection
        Dim cn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Optima").ConnectionString)
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Opens the database and checks the licence for the modules. Tag is True on success; when the
    ''' database can't be reached, the user is told why and Tag is False.
    ''' </summary>
    Public Sub Ustal_Connection(_Form As Form, _Moduly As String, _Sprawdz_Licencje As Boolean)
        Try
            Polacz().Dispose()
        Catch ex As Exception
            MsgBox("Brak połączenia z bazą danych Optima:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, _Form.Text)
            _Form.Tag = False
            Exit Sub
        End Try
        If _Sprawdz_Licencje Then
            Sprawdz_Licencje(_Moduly)
        End If
        _Form.Tag = True
    End Sub

    ''' <param name="_Top">The most rows returned; 0: all.</param>
    Public Function Tabela_Select(_Kolumny As String, _Tabela As String, _Warunek As String, _Sortowanie As String,
                                  _Distinct As Boolean, _Top As Integer) As DataTable
        Dim Sql As String = "SELECT " & If(_Distinct, "DISTINCT ", "") & _Kolumny & " FROM " & _Tabela &
                            If(_Warunek.Trim = "", "", " WHERE " & _Warunek) &
                            If(_Sortowanie.Trim = "", "", " ORDER BY " & _Sortowanie) & If(_Top > 0, " LIMIT " & _Top, "")
        Dim Tabela As New DataTable
        Using cn As NpgsqlConnection = Polacz(), da As New NpgsqlDataAdapter(Sql, cn)
            da.Fill(Tabela)
        End Using
        Return Tabela
    End Function

    ''' <param name="_Limit_Czasu">Seconds; 0: no limit.</param>
    Public Sub Tabela_WykonajPolecenie(_Sql As String, _W_Transakcji As Boolean, _Limit_Czasu As Integer)
        Using cn As NpgsqlConnection = Polacz(), cmd As New NpgsqlCommand(_Sql, cn) With {.CommandTimeout = _Limit_Czasu}
            Dim Transakcja As NpgsqlTransaction = If(_W_Transakcji, cn.BeginTransaction(), Nothing)
            cmd.ExecuteNonQuery()
            Transakcja?.Commit()
        End Using
    End Sub

    ''' <summary>The first value that the SQL returns, its values given as @p0, @p1...; Nothing when no row.</summary>
    Public Function Tabela_Wartosc(_Sql As String, ParamArray _Wartosci() As Object) As Object
        Using cn As NpgsqlConnection = Polacz(), cmd As New NpgsqlCommand(_Sql, cn)
            For i As Integer = 0 To _Wartosci.Length - 1
                cmd.Parameters.AddWithValue("p" & i, _Wartosci(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
