' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. The SQL Server that holds the Optima database is stood in by PostgreSQL
' (Npgsql); the project's SQL stays T-SQL, and the few T-SQL forms it uses are turned into
' PostgreSQL here before they run.
Imports System.Text.RegularExpressions
Imports Npgsql

Public Module Module_JK_Tabele
    Public _Wspolpraca_Z_Optima As Boolean = False
    Public _Sprawdzac_Wersje As Boolean = True

    Private _Connection_String As String = ""

    ' Both databases ("KB;KP": company and configuration) are reached through the one connection
    ' of the setting "Połączenie z bazą danych".
    Public Sub Ustal_Connection(ByVal forma As Form_Pusta, ByVal bazy As String, Optional ByVal _Komunikat As Boolean = True)
        _Forma_Glowna = forma
        _Connection_String = Ustawienie("Połączenie z bazą danych")
        Try
            Using c As New NpgsqlConnection(_Connection_String)
                c.Open()
            End Using
            forma.Tag = True
        Catch ex As Exception
            forma.Tag = False
            _Bledy_Ostatni_Komunikat = ex.Message
            LOG_Zapisz_do_LOGu("Błąd! " & ex.Message, "", "Ścieżka do plików LOG")
            If _Komunikat Then JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", "||Brak połączenia z bazą danych (" & bazy & ")!||" & ex.Message)
        End Try
    End Sub

    Public Function Tabela_Select(ByVal co As String, ByVal z_czym As String, ByVal gdzie As String, ByVal order As String, Optional ByVal _Konfiguracja As Boolean = False, Optional ByVal _Baza As Integer = 0) As DataTable
        Return Tabela_WykonajPolecenie_ExecuteReader("select " & co & " from " & z_czym & IIf(gdzie.Trim <> "", " where " & gdzie, "") & IIf(order.Trim <> "", " order by " & order, ""), _Konfiguracja, _Baza)
    End Function

    Public Function Tabela_WykonajPolecenie_ExecuteReader(ByVal sql As String, Optional ByVal _Konfiguracja As Boolean = False, Optional ByVal _Baza As Integer = 0) As DataTable
        Dim tabela As New DataTable
        Try
            Using c As New NpgsqlConnection(_Connection_String), adapter As New NpgsqlDataAdapter(Na_PostgreSQL(sql), c)
                adapter.Fill(tabela)
            End Using
        Catch ex As Exception
            Zglos_Blad(ex.Message & " [" & sql & "]")
        End Try
        Return tabela
    End Function

    Public Sub Tabela_WykonajPolecenie(ByVal sql As String, Optional ByVal _Konfiguracja As Boolean = False, Optional ByVal _Baza As Integer = 0)
        Wykonaj(sql, False)
    End Sub

    ' Returns the new row's ID (-1 when the insert fails).
    Public Function Tabela_Insert(ByVal tabela As String, ByVal kolumny As String, ByVal wartosci As String, ByVal kolumna_ID As String, ByVal kolumna_ID_Sortowania As String, Optional ByVal _Konfiguracja As Boolean = False, Optional ByVal _Baza As Integer = 0) As Integer
        Dim id As Object = Wykonaj("insert into " & tabela & " (" & kolumny & ") values (" & wartosci & ") returning " & kolumna_ID, True)
        Return IIf(id Is Nothing, -1, id)
    End Function

    Private Function Wykonaj(ByVal sql As String, ByVal zwrocWartosc As Boolean) As Object
        Try
            Using c As New NpgsqlConnection(_Connection_String)
                c.Open()
                ' "IF not EXISTS (... sys.objects ... OBJECT_ID(N'[dbo].[X]') ...) begin ... end"
                ' runs its body only while table X is missing.
                Dim warunek As Match = Regex.Match(sql, "^\s*IF\s+not\s+EXISTS\s*\(\s*SELECT\s.*?OBJECT_ID\s*\(\s*N?'([^']*)'.*?\)\s*begin\b(.*)\bend\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If warunek.Success Then
                    Using pytanie As New NpgsqlCommand("select to_regclass(@nazwa)::text", c)
                        pytanie.Parameters.AddWithValue("nazwa", warunek.Groups(1).Value.Replace("[", "").Replace("]", "").Replace("dbo.", ""))
                        If pytanie.ExecuteScalar() IsNot DBNull.Value Then Return Nothing
                    End Using
                    sql = warunek.Groups(2).Value
                End If
                Using polecenie As New NpgsqlCommand(Na_PostgreSQL(sql), c)
                    If zwrocWartosc Then Return polecenie.ExecuteScalar()
                    polecenie.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Zglos_Blad(ex.Message & " [" & sql & "]")
        End Try
        Return Nothing
    End Function

    ' Turns the T-SQL forms that the project uses into PostgreSQL; text inside quotes is left as it is.
    Friend Function Na_PostgreSQL(ByVal sql As String) As String
        Dim czesci() As String = sql.Split("'"c)
        For i As Integer = 0 To czesci.Length - 1 Step 2
            Dim s As String = czesci(i)
            s = Regex.Replace(s, "\bnvarchar\s*\(\s*max\s*\)", "text", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bnvarchar\b", "varchar", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bIDENTITY\s*\(\s*1\s*,\s*1\s*\)", "generated by default as identity", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bbit\b", "boolean", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bdatetime\b", "timestamp", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bgetdate\s*\(\s*\)", "now()", RegexOptions.IgnoreCase)
            czesci(i) = s
        Next
        sql = String.Join("'", czesci)
        Dim top As Match = Regex.Match(sql, "^\s*select\s+top\s*\(\s*(\d+)\s*\)", RegexOptions.IgnoreCase)
        If top.Success Then sql = "select " & sql.Substring(top.Length) & " limit " & top.Groups(1).Value
        Return sql
    End Function
End Module
