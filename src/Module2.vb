' Sends one queued e-mail row. It checks the subject, body and recipient, collects attachment
' files for a document ID, sends through JK_Wyslij_PoczteSMTP and writes the outcome back to the
' JK_OPT_Email row named by the passed DataRow. Wysylka_Poczty drives the whole flow; for one
' transaction type it calls Dodaj_Zalacznik_Z_ODB, which reads a binary file linked to the
' document from the database, saves it under the PDF directory and can zip it, returning the path
' to attach or an empty string. Both methods share the directory
' GenerujDokumenty.Sciezka_Do_Plikow_PDF and log through LOG_Zapisz_do_LOGu.
Imports JK_Bibliotekax_4

Module Module2

    ''' <summary>
    ''' Nothing until assigned. Wysylka_Poczty calls Trim on it when validation fails, so it must be
    ''' set, to an empty string to turn notifications off, before that path can run.
    ''' </summary>
    Public Wysylaj_Komunikaty_O_Bledach_Do As String
    ''' <summary>
    ''' Wysylka_Poczty and Dodaj_Zalacznik_Z_ODB take parameters with the same names as these three
    ''' fields, and those parameters hide the fields inside the methods; the fields only serve as
    ''' values a caller may pass in.
    ''' </summary>
    Public Kompresowac As Boolean = False
    ''' <summary>
    ''' Inserted verbatim into a SELECT list as (expression) as Haslo, so it is SQL and not a plain
    ''' password; the surrounding quotes make it a string literal, and the resulting column value
    ''' becomes the zip password.
    ''' </summary>
    Public HasloKompresjiSQL As String = "'JK_OPTEmail'"
    Public KasujPoKompresji As Boolean = False

    ''' <summary>
    ''' Returns True whenever subject, body and recipient are all non-blank, even if sending fails;
    ''' a send failure only shows in the row's result column and the log. Returns False only when
    ''' validation fails. Every string parameter must be non-Nothing, since each is trimmed, and And
    ''' evaluates every operand, so one Nothing throws even when another is already blank.
    ''' </summary>
    Public Function Wysylka_Poczty(ByVal _OD As String, ByVal pom_Temat_Email As String, ByVal pom_Wiadomosc_Email As String, ByVal pom_DO_Email As String, ByVal pom_row_Email As DataRow, ByVal _Dokument_ID As Integer, ByVal TypDokumentu As Integer,
                                   ByVal NumerPelny As String, ByVal TRN_TypDokumentu As Integer, ByVal Kompresowac As Boolean, ByVal HasloKompresjiSQL As String, ByVal KasujPoKompresji As Boolean) As Boolean
        Dim pom As Boolean = False

        If pom_Temat_Email.Trim <> "" And pom_Wiadomosc_Email.Trim <> "" And pom_DO_Email.Trim <> "" Then

            Dim pomList As New ArrayList

            If GenerujDokumenty.Sciezka_Do_Plikow_PDF.Trim <> "" Then

                Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(GenerujDokumenty.Sciezka_Do_Plikow_PDF)
                ' The pattern is a prefix match: for ID 12 it also returns 120.pdf, another
                ' document's file. Only names that go on after the ID with something other than a
                ' digit are attached (12.pdf, 12_a.pdf).
                Dim files() As System.IO.FileInfo = dir.GetFiles(_Dokument_ID & "*.*")
                Dim fi As System.IO.FileInfo

                For Each fi In files
                    If fi.Name Like _Dokument_ID & "[!0-9]*" Then pomList.Add(fi.FullName)
                Next fi

            End If

            If TRN_TypDokumentu = 302 Then
                ' Files named POD_ from this call share the directory but don't start with the ID,
                ' so the scan above never picks them up; they arrive only through this block. An
                ' empty returned path (no file, unsupported type or error) adds nothing.
                Dim pom_stringZalacznikOD As String = Dodaj_Zalacznik_Z_ODB(_Dokument_ID, Kompresowac, HasloKompresjiSQL, KasujPoKompresji)

                If pom_stringZalacznikOD.Trim <> "" Then
                    pomList.Add(pom_stringZalacznikOD)
                End If
            End If

            ' In demo mode the mail goes to the configured SMTP address instead of the recipient
            ' and the subject gets a demo prefix. The third argument is that SMTP address plus
            ' Dodatkowo_Wysylaj_Do when set, joined by ' ; ', so A and B give 'A ; B'.
            If JK_Wyslij_PoczteSMTP(_OD, IIf(_Czy_Wersja_Demo, GenerujDokumenty._SMTP_eMail.Trim, pom_DO_Email.Trim), GenerujDokumenty._SMTP_eMail.Trim & IIf(GenerujDokumenty.Dodatkowo_Wysylaj_Do.Trim <> "", " ; " & GenerujDokumenty.Dodatkowo_Wysylaj_Do, ""), IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & pom_Temat_Email, pom_Wiadomosc_Email, False, True, pomList, False) = True Then


                Tabela_WykonajPolecenie("    update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Poprawnie = 1, JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Wysłano.', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                       & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)

                ' The second update repeats the status and also stores the trimmed addressee and
                ' subject; single quotes are doubled for the SQL literal, so it's becomes it''s in
                ' the statement.
                Tabela_WykonajPolecenie("    update  JK_OPT_Email set JK_OPT_Email_Adresat = N'" & pom_DO_Email.Trim.Replace("'", "''") & "',JK_OPT_Email_Temat = N'" & pom_Temat_Email.Replace("'", "''") & "',  JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Poprawnie = 1, JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Wysłano.', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                    & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)
            Else
                ' On failure the log gets the document keys, then the library's last error text
                ' when there is one.
                Call LOG_Zapisz_do_LOGu("Po wysylce poczty Z BŁĘDEM! (NumerPelny: " & NumerPelny & " ; TypDokumentu: " & TypDokumentu & " ; ID dok: " & _Dokument_ID & ")", "", "Ścieżka do plików LOG")
                If _Bledy_Ostatni_Komunikat.Trim <> "" Then
                    Call LOG_Zapisz_do_LOGu(_Bledy_Ostatni_Komunikat.Trim, "", "Ścieżka do plików LOG")

                    ' Unlike the success path, failures overwrite the stored message body with
                    ' placeholder text and leave Poprawnie unset; Zakonczony = 1 still marks the
                    ' row finished.
                    Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Adresat = N'" & pom_DO_Email.Trim.Replace("'", "''") & "',JK_OPT_Email_Temat = N'" & pom_Temat_Email.Replace("'", "''") & "', JK_OPT_Email_Wiadomosc = 'treść wiadomości...', JK_OPT_Email_Zakonczony = 1, " _
                                             & "                            JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Błąd! " & _Bledy_Ostatni_Komunikat.Replace("'", "''") & "', JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                             & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)
                Else
                    ' An empty last-error text yields the generic other-send-error result instead.
                    Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Adresat = N'" & pom_DO_Email.Trim.Replace("'", "''") & "',JK_OPT_Email_Temat = N'" & pom_Temat_Email.Replace("'", "''") & "', JK_OPT_Email_Wiadomosc = 'treść wiadomości...', JK_OPT_Email_Zakonczony = 1, " _
                                             & "                            JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Błąd! Inny błąd wysyłki poczty! " & _Bledy_Ostatni_Komunikat.Replace("'", "''") & "' , JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                             & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)
                End If
            End If

            pom = True
        Else

            ' The log records the subject and recipient but only the body's length, not its text.
            Call LOG_Zapisz_do_LOGu("Błąd wysyłki poczty (NumerPelny: " & NumerPelny & " ; TypDokumentu: " & TypDokumentu & " ; ID dok: " & _Dokument_ID & "): ", "", "Ścieżka do plików LOG")
            Call LOG_Zapisz_do_LOGu("             pom_Temat_Email: " & pom_Temat_Email.Trim, "", "Ścieżka do plików LOG")
            Call LOG_Zapisz_do_LOGu("             pom_Wiadomosc_Email - znaków: " & pom_Wiadomosc_Email.ToString.Trim.Length, "", "Ścieżka do plików LOG")
            Call LOG_Zapisz_do_LOGu("             pom_DO_Email: " & pom_DO_Email.Trim, "", "Ścieżka do plików LOG")
            Call LOG_Zapisz_do_LOGu("", "", "Ścieżka do plików LOG")

            ' The result names the missing recipient only when the address is blank; a blank
            ' subject or body leaves just the error prefix, e.g. 'Błąd! '.
            Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Adresat = N'" & pom_DO_Email.Trim.Replace("'", "''") & "',JK_OPT_Email_Temat = N'" & pom_Temat_Email.Replace("'", "''") & "', JK_OPT_Email_Wiadomosc = 'treść wiadomości...', JK_OPT_Email_Zakonczony = 1, " _
                                     & "                            JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Błąd! " & IIf(pom_DO_Email.Trim = "", "Brak adresu DO.", "") & "' , JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " _
                                     & "where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)


            ' The operator notification goes out only when an address is configured; it carries no
            ' attachments and its own send result is ignored.
            If Wysylaj_Komunikaty_O_Bledach_Do.Trim <> "" Then
                Dim pom_wiadomosc As String = ""

                pom_wiadomosc = pom_wiadomosc & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & vbNewLine

                pom_wiadomosc = pom_wiadomosc & "Błąd wysyłki poczty (NumerPelny: " & NumerPelny & " ; TypDokumentu: " & TypDokumentu & " ; ID dok: " & _Dokument_ID & "): " & vbNewLine
                pom_wiadomosc = pom_wiadomosc & "             Temat Email: " & pom_Temat_Email.Trim & vbNewLine
                pom_wiadomosc = pom_wiadomosc & "             Wiadomosc Email - znaków: " & pom_Wiadomosc_Email.ToString.Trim.Length & vbNewLine
                pom_wiadomosc = pom_wiadomosc & "             DO Email: " & pom_DO_Email.Trim & vbNewLine
                pom_wiadomosc = pom_wiadomosc & vbNewLine

                pom_wiadomosc = pom_wiadomosc & "Jeżeli brakuje adresu w polu 'DO Email' to należy go dopisać w kartotece kontrahenta oraz na dokumencie i ponownie wysłać pocztę." & vbNewLine

                JK_Wyslij_PoczteSMTP(_OD, Wysylaj_Komunikaty_O_Bledach_Do.Trim, "", "!!!BŁĄD WYSYŁKI POCZTY!!!", pom_wiadomosc, False, False, Nothing, False)

            End If

        End If

        Return pom
    End Function

    ''' <summary>
    ''' Returns the path of the file to attach, or an empty string when no row matches, the name has
    ''' an unsupported extension or any step throws. The path is assigned only after all file work
    ''' succeeds, so an exception leaves it empty.
    ''' </summary>
    Private Function Dodaj_Zalacznik_Z_ODB(ByVal _Dokument_ID As Integer, ByVal Kompresowac As Boolean, ByVal HasloKompresjiSQL As String, ByVal KasujPoKompresji As Boolean) As String
        Dim pom_plik_POD As String = ""
        Call LOG_Zapisz_do_LOGu("", "", "Ścieżka do plików LOG")
        Call LOG_Zapisz_do_LOGu("Generowanie pliku POD, dokument ID  = " & _Dokument_ID, "", "Ścieżka do plików LOG")
        Try
            ' HasloKompresjiSQL is spliced in as a SQL expression and comes back as column Haslo
            ' on every row.
            Dim co As String = "(" & HasloKompresjiSQL & ") as Haslo, DAB_NazwaPliku, SrZ_SrZId, TrN_TrNID, DAB_RozmiarWartosci, DAB_Rozmiar, DAB_Wartosc"
            Dim z_czym As String = " CDN.SrsZlecenia INNER JOIN CDN.DokRelacje INNER JOIN CDN.DokNagPliki INNER JOIN CDN.DokNag ON CDN.DokNagPliki.DnP_DoNID = CDN.DokNag.DoN_DoNID INNER JOIN CDN.DaneBinarne ON CDN.DokNagPliki.DnP_DnPID = CDN.DaneBinarne.DAB_TwAID ON CDN.DokRelacje.DoR_ParentId = CDN.DokNag.DoN_DoNID ON  CDN.SrsZlecenia.SrZ_SrZId = CDN.DokRelacje.DoR_DokumentId INNER JOIN CDN.DokRelacje AS DokRelacje_1 ON CDN.SrsZlecenia.SrZ_SrZId = DokRelacje_1.DoR_ParentId INNER JOIN CDN.TraNag ON DokRelacje_1.DoR_DokumentId = CDN.TraNag.TrN_TrNID"
            ' Rows must belong to a DokNag titled POD, reached from the transaction through an
            ' SrsZlecenia order and two DokRelacje links, and must have DAB_Rozmiar = 0.
            Dim gdzie As String = " (CDN.DokNag.DoN_Tytul = N'POD') and DAB_Rozmiar = 0 AND (CDN.TraNag.TrN_TrNID = " & _Dokument_ID & ")"

            Dim _Tabela As DataTable = Tabela_Select(co, z_czym, gdzie, "", False, 0)
            ' Only the first row is used; any further matches are ignored.
            If _Tabela.Rows.Count > 0 Then
                Dim CzyPlikPodObslugiwany As Boolean = False
                ' The extension checks look for the text anywhere in the upper-cased name, so
                ' 'scan.pdf.old' also counts as supported.
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".PDF") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".JPG") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".PNG") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".JPEG") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".BMP") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If
                If Strings.InStr(_Tabela.Rows(0).Item("DAB_NazwaPliku").ToString.ToUpper, ".TXT") > 0 Then
                    CzyPlikPodObslugiwany = True
                End If

                If CzyPlikPodObslugiwany = True Then

                    ' The assignment expects DAB_Wartosc to hold bytes; a DBNull value throws and
                    ' is caught below.
                    Dim pom_Wartosc_Binary As Byte() = _Tabela.Rows(0).Item("DAB_Wartosc")
                    ' The path is the directory text followed directly by 'POD_' and the stored
                    ' name, so the directory setting must end with a separator: dir\ and a.jpg
                    ' give dir\POD_a.jpg. An existing file is reused as it is, not rewritten.
                    If System.IO.File.Exists(GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku")) = False Then
                        Dim pom_ZS As System.IO.FileStream = New System.IO.FileStream(GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku"), IO.FileMode.Create)
                        pom_ZS.Write(pom_Wartosc_Binary, 0, pom_Wartosc_Binary.Length)
                        pom_ZS.Close()

                    End If
                    If Kompresowac = True Then
                        Dim z As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile()
                        ' The archive is encrypted with the password that the setting's SQL
                        ' expression gives (column Haslo); an empty one leaves it unencrypted. The
                        ' password and encryption apply to the files added after them.
                        If _Tabela.Rows(0).Item("Haslo").ToString.Trim <> "" Then
                            z.Password = _Tabela.Rows(0).Item("Haslo").ToString.Trim
                            z.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
                        End If
                        z.AddFile(GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku"))
                        ' The archive name is the file name plus .zip, e.g. POD_a.jpg.zip, in the
                        ' same directory.
                        z.Save(GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku") & ".zip")
                        z.Dispose()

                        ' After deletion, the next call finds no file and writes it again from the
                        ' database before zipping.
                        If KasujPoKompresji Then
                            System.IO.File.Delete(GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku"))
                        End If

                        pom_plik_POD = GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku") & ".zip"

                        Call LOG_Zapisz_do_LOGu("Plik POD wygenerowany, dokument ID  = " & _Dokument_ID & " , " & pom_plik_POD, "", "Ścieżka do plików LOG")
                    Else
                        pom_plik_POD = GenerujDokumenty.Sciezka_Do_Plikow_PDF & "POD_" & _Tabela.Rows(0).Item("DAB_NazwaPliku")
                        Call LOG_Zapisz_do_LOGu("Plik POD wygenerowany, dokument ID  = " & _Dokument_ID & " , " & pom_plik_POD, "", "Ścieżka do plików LOG")
                    End If

                Else
                    Call LOG_Zapisz_do_LOGu("Pomijam POD bo nie jest PDF ani JPG, dokument ID  = " & _Dokument_ID, "", "Ścieżka do plików LOG")
                End If


            Else
                Call LOG_Zapisz_do_LOGu("Brak POD, dokument ID  = " & _Dokument_ID, "", "Ścieżka do plików LOG")
            End If

        Catch ex As Exception
            ' Any failure is only logged; the caller gets the empty path and sends the mail
            ' without this attachment.
            Call LOG_Zapisz_do_LOGu("Błąd generowania pliku POD, dokument ID  = " & _Dokument_ID & " => " & ex.Message, "", "Ścieżka do plików LOG")
        End Try
        Call LOG_Zapisz_do_LOGu("", "", "Ścieżka do plików LOG")
        Return pom_plik_POD
    End Function

End Module
