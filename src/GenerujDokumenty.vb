''' <summary>
''' Takes one queued e-mail row, checks that its template exists, and hands the row to a sender
''' chosen by document type. The template is looked up by the row's template ID. If it is found, the
''' row and the template table go to Wysylka_HAMAG for type 1 or Wysylka_Serwis for type 2. If the
''' template is missing or an exception is thrown, the queue row is closed with an error result and
''' an end timestamp, and the same update statement is written to the log.
''' </summary>
Public Module GenerujDokumenty
    Public _SMTP_eMail As String = ""
    Public Plik_LOG As String = ""
    Public Czy_SMTP As Boolean = False
    Public Sciezka_Do_Plikow_PDF As String = ""
    Public Dodatkowo_Wysylaj_Do As String = ""
    Public Sub WyslijPoczte(pom_row_Email As DataRow)
        Try
            ' The template ID is concatenated into the filter, so an ID with no matching template
            ' yields an empty table and takes the error branch below.
            Dim _tabela_Email_Szablony As DataTable = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID = " & pom_row_Email("JK_OPT_Email_SzablonyID"), "", False, 0)
            If _tabela_Email_Szablony.Rows.Count > 0 Then

                ' Only types 1 and 2 are handled; any other value leaves the queue row without a
                ' result or end time from this method.
                Select Case pom_row_Email("JK_OPT_Email_TypDokumentu")
                    Case 1
                        Wysylka_HAMAG(pom_row_Email, _tabela_Email_Szablony)
                    Case 2
                        Wysylka_Serwis(pom_row_Email, _tabela_Email_Szablony)
                End Select
            Else
                ' Sets Zakonczony = 1 so the row is closed even though nothing was sent; the
                ' result gets a demo prefix when the licence is in demo mode.
                JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = N'" _
                                                                    & IIf(JK_Bibliotekax_4.Module_JK_Licencja._Czy_Wersja_Demo, "Wersja DEMO!!! ", "") _
                                                                    & "Błąd! Brak szablonu o ID = " & pom_row_Email("JK_OPT_Email_SzablonyID") & "', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                                                    & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)
                ' Logs the text of the statement just executed, prefixed with "Po:".
                JK_Bibliotekax_4.Module_LOG.LOG_Zapisz_do_LOGu("Po: update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = '" _
                                                                    & IIf(JK_Bibliotekax_4.Module_JK_Licencja._Czy_Wersja_Demo, "Wersja DEMO!!! ", "") _
                                                                    & "Błąd! Brak szablonu o ID = " & pom_row_Email("JK_OPT_Email_SzablonyID") & "', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                                                    & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), "", "Ścieżka do plików LOG")
            End If
        Catch ex As Exception
            ' Logging the raw message first keeps a record of the error even if the following
            ' update throws and leaves the method.
            JK_Bibliotekax_4.Module_LOG.LOG_Zapisz_do_LOGu("Błąd! " & ex.Message, "", "Ścieżka do plików LOG")
            ' Apostrophes in the message are doubled so they stay inside the N'...' literal, e.g.
            ' can't becomes can''t.
            JK_Bibliotekax_4.Module_JK_Tabele.Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = N'" _
                                                                    & IIf(JK_Bibliotekax_4.Module_JK_Licencja._Czy_Wersja_Demo, "Wersja DEMO!!! ", "") _
                                                                    & "Błąd! " & ex.Message.Replace("'", "''") & "', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                                                    & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)
            ' This log line uses the unescaped message, so it can differ from the executed SQL
            ' when the message contains apostrophes.
            JK_Bibliotekax_4.Module_LOG.LOG_Zapisz_do_LOGu("Po: update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = N'" _
                                                                    & IIf(JK_Bibliotekax_4.Module_JK_Licencja._Czy_Wersja_Demo, "Wersja DEMO!!! ", "") _
                                                                    & "Błąd! " & ex.Message & "', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                                                    & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), "", "Ścieżka do plików LOG")
        End Try
    End Sub
End Module
