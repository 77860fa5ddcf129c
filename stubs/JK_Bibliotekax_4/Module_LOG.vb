' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. A day's log file in the folder that the named setting holds (the program's
' folder while it is empty).
Imports System.IO

Public Module Module_LOG
    Private _Plik As StreamWriter
    Private _Sciezka As String = ""

    Public Sub LOG_Zapisz_do_LOGu(ByVal tekst As String, ByVal nazwa_pliku As String, ByVal ustawienie_folderu As String)
        Try
            Dim folder As String = CStr(Rejestr_Odczytaj(ustawienie_folderu)).Trim
            If folder = "" Then folder = Application.StartupPath
            Dim sciezka As String = Path.Combine(folder, IIf(nazwa_pliku = "", "LOG", nazwa_pliku) & "_" & Format(Now, "yyyy-MM-dd") & ".txt")
            If sciezka <> _Sciezka Then
                LOG_Zamknij_Plik()
                Directory.CreateDirectory(folder)
                _Plik = New StreamWriter(sciezka, True) With {.AutoFlush = True}
                _Sciezka = sciezka
            End If
            _Plik.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & "  " & tekst)
        Catch ex As Exception
            ' A log that cannot be written must not stop the caller.
        End Try
    End Sub

    Public Sub LOG_Zamknij_Plik()
        If _Plik IsNot Nothing Then _Plik.Close()
        _Plik = Nothing
        _Sciezka = ""
    End Sub
End Module
