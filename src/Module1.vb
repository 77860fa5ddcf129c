Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_OPT_Email.Module2
Imports JK_Bibliotekax_4.Module_LOG

Module Module1

    ''' <summary>
    ''' Sends the e-mail for one queued trade document. pom_row_Email supplies the document ID, the
    ''' queue row ID and the parent template ID used for child fragments, and _Szablon row 0
    ''' supplies the recipient, subject and message templates. Apart from the child-fragment
    ''' queries, no exceptions are caught here, so a failing query or conversion propagates to the
    ''' caller, unlike in Wysylka_Serwis.
    ''' </summary>
    Sub Wysylka_HAMAG(ByVal pom_row_Email As DataRow, _Szablon As DataTable)


        ''''Wysyłka Typ Dokumentu = 1

        Dim _TrwaleNag As DataTable = Tabela_Select("*", "CDN.TraNag LEFT OUTER JOIN CDN.Kontrahenci AS Platnik ON CDN.TraNag.TrN_PlatnikID = Platnik.Knt_KntId LEFT OUTER JOIN CDN.Kontrahenci AS Podmiot ON CDN.TraNag.TrN_PodID = Podmiot.Knt_KntId LEFT OUTER JOIN CDN.Kontrahenci AS Odbiorca ON CDN.TraNag.TrN_OdbID = Odbiorca.Knt_KntId", "(TrN_TrNID = " & pom_row_Email("JK_OPT_Email_IdDokumentu") & ")", "", False, 0)

        ' The three joins to CDN.Kontrahenci repeat the same column names. The code reads the
        ' payer's copy as Knt_Kod, Knt_Nazwa1 and Knt_Email, the subject's copy with suffix 1 and
        ' the recipient's copy with suffix 2, so the join order must stay payer, subject,
        ' recipient. No row means the document is gone, which leads to the error update in the
        ' Else branch.
        If _TrwaleNag.Rows.Count > 0 Then

            ' The operator comes from TrN_OpeModID and provides the sender address and the
            ' @@Operator_...@@ values, which are used only in child queries and the message.
            Dim _Operatorzy_ As DataTable = Tabela_Select("Ope_Email, Ope_Nazwisko, Ope_Telefon", "CDN.Operatorzy", "(Ope_OpeID = " & _TrwaleNag.Rows(0)("TrN_OpeModID") & ")", "", True, 0)
            ' When there is no operator row, nothing is sent and the queue row is left as it was.
            If _Operatorzy_.Rows.Count > 0 Then

                Dim _Adres_eMail As String


                ' The operator's trimmed e-mail is the sender, and GenerujDokumenty._SMTP_eMail is
                ' used when that e-mail is empty or whitespace. IIf evaluates both branches, so
                ' the SMTP address is read and trimmed in either case.
                _Adres_eMail = IIf(_Operatorzy_.Rows(0).Item("Ope_Email").ToString.Trim <> "", _Operatorzy_.Rows(0).Item("Ope_Email").ToString.Trim, GenerujDokumenty._SMTP_eMail.Trim)

                Dim _Temat As String
                Dim _Tresc As String
                Dim _Adresat As String
                Dim _config_pocz As Integer
                Dim _config_koniec As Integer
                Dim _SQL As String

                ' eMail Do: 
                _Adresat = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Do")
                ' The recipient uses header and contractor placeholders only, so an
                ' @@Operator_...@@ token in the Do template would stay literal.
                _Adresat = Wstaw_Wartosc(_Adresat, "@@TrN_NumerPelny@@", _TrwaleNag.Rows(0)("TrN_NumerPelny"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Platnik_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod1"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod2"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Platnik_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa1"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa11"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa12"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Platnik_Email@@", _TrwaleNag.Rows(0)("Knt_Email"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Email@@", _TrwaleNag.Rows(0)("Knt_Email1"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Email@@", _TrwaleNag.Rows(0)("Knt_Email2"))
                _Adresat = Wstaw_Wartosc(_Adresat, "@@TrN_OdbEmail@@", _TrwaleNag.Rows(0)("TrN_OdbEmail"))

                ' Only the first @@SQL...SQL@@ block is evaluated. The text between the markers
                ' runs as a query, and the whole block is replaced by column 0 of the first result
                ' row.
                _config_pocz = InStr(_Adresat, "@@SQL")
                _config_koniec = InStr(_Adresat, "SQL@@")
                If _config_pocz > 0 And _config_koniec > 0 Then
                    ' Example: in "@@SQLselect 1SQL@@" the start is 1 and the end is 14, so Mid
                    ' takes 14 - 1 - 5 = 8 characters from position 6, giving "select 1".
                    _SQL = Mid(_Adresat, _config_pocz + 5, _config_koniec - (_config_pocz) - 5)
                    If _SQL.Trim <> "" Then
                        ' The query runs only after every placeholder above has been replaced, so
                        ' it can use document values; Wstaw_Wartosc has already escaped those
                        ' values for a SQL literal.
                        Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                        ' If the query returns no rows, the block stays in the recipient as
                        ' written. The marker text is rebuilt from the extracted query, so every
                        ' identical block gets the same value.
                        If _DT_SQL.Rows.Count > 0 Then _Adresat = _Adresat.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                    End If

                End If

                ' Temat

                _Temat = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Temat")
                ' The subject takes the same header placeholders as the recipient, plus two
                ' derived from the document description.
                _Temat = Wstaw_Wartosc(_Temat, "@@TrN_NumerPelny@@", _TrwaleNag.Rows(0)("TrN_NumerPelny"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Platnik_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod1"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod2"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Platnik_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa1"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa11"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa12"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Platnik_Email@@", _TrwaleNag.Rows(0)("Knt_Email"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Email@@", _TrwaleNag.Rows(0)("Knt_Email1"))
                _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Email@@", _TrwaleNag.Rows(0)("Knt_Email2"))

                ' @@Numer_TR_z_opisu@@ is the trimmed description with every "Do TR:  " (with two
                ' spaces) removed, so "Do TR:  TR 45" becomes "TR 45".
                _Temat = Wstaw_Wartosc(_Temat, "@@Numer_TR_z_opisu@@", _TrwaleNag.Rows(0)("TrN_Opis").ToString.Trim.Replace("Do TR:  ", ""))

                _Temat = Wstaw_Wartosc(_Temat, "@@TrN_OdbEmail@@", _TrwaleNag.Rows(0)("TrN_OdbEmail"))

                ' @@Opis_Dokumentu_1_Linia@@ is the text before the first carriage return, so
                ' "Line A" & vbCrLf & "Line B" gives "Line A". A description with no CR is used
                ' whole.
                If InStr(_TrwaleNag.Rows(0)("TrN_Opis"), vbCr) > 0 Then
                    _Temat = Wstaw_Wartosc(_Temat, "@@Opis_Dokumentu_1_Linia@@", Mid(_TrwaleNag.Rows(0)("TrN_Opis"), 1, InStr(_TrwaleNag.Rows(0)("TrN_Opis"), vbCr) - 1))
                Else
                    _Temat = Wstaw_Wartosc(_Temat, "@@Opis_Dokumentu_1_Linia@@", _TrwaleNag.Rows(0)("TrN_Opis"))
                End If


                ' The subject's @@SQL block follows the same first-block-only rule as the
                ' recipient's.
                _config_pocz = InStr(_Temat, "@@SQL")
                _config_koniec = InStr(_Temat, "SQL@@")
                If _config_pocz > 0 And _config_koniec > 0 Then
                    _SQL = Mid(_Temat, _config_pocz + 5, _config_koniec - (_config_pocz) - 5)
                    If _SQL.Trim <> "" Then
                        Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                        If _DT_SQL.Rows.Count > 0 Then _Temat = _Temat.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                    End If

                End If


                ' Treść

                _Tresc = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
                ' The child templates are rows whose ParentID equals the queue row's
                ' JK_OPT_Email_SzablonyID, not a value from _Szablon. Each one is embedded in the
                ' message as @@ZALEZNY<its ID>@@.
                Dim _SubProduktZal_tresc As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = " & pom_row_Email("JK_OPT_Email_SzablonyID"), "", False, 0)

                For Each row As DataRow In _SubProduktZal_tresc.Rows

                    ' A child whose marker is absent from the message is skipped, so its query
                    ' never runs.
                    If InStr(_Tresc, "@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@") > 0 Then

                        ' _Produkt is a fragment repeated once per result row of the child's
                        ' query, and its @@Column@@ placeholders are filled from that row.
                        Dim _Produkt As String = row("JK_OPT_Email_Szablony_Wiadomosc")
                        Dim _sql_prod As String = row("JK_OPT_Email_Szablony_ZapytanieSQL")


                        ' Values go into the child query with single quotes doubled but without
                        ' surrounding quotes, so the stored query must wrap text placeholders in
                        ' '...' itself. Here the escaping applies across the whole query, not only
                        ' inside an @@SQL block.
                        _sql_prod = _sql_prod.Replace("@@TrN_TrNID@@", SQL_Tekst(_TrwaleNag.Rows(0)("TrN_TrNID")))
                        _sql_prod = _sql_prod.Replace("@@TrN_NumerPelny@@", SQL_Tekst(_TrwaleNag.Rows(0)("TrN_NumerPelny")))
                        _sql_prod = _sql_prod.Replace("@@Platnik_Kod@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Kod")))
                        _sql_prod = _sql_prod.Replace("@@Podmiot_Kod@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Kod1")))
                        _sql_prod = _sql_prod.Replace("@@Odbiorca_Kod@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Kod2")))
                        _sql_prod = _sql_prod.Replace("@@Platnik_Nazwa1@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Nazwa1")))
                        _sql_prod = _sql_prod.Replace("@@Podmiot_Nazwa1@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Nazwa11")))
                        _sql_prod = _sql_prod.Replace("@@Odbiorca_Nazwa1@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Nazwa12")))
                        _sql_prod = _sql_prod.Replace("@@Platnik_Email@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Email")))
                        _sql_prod = _sql_prod.Replace("@@Podmiot_Email@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Email1")))
                        _sql_prod = _sql_prod.Replace("@@Odbiorca_Email@@", SQL_Tekst(_TrwaleNag.Rows(0)("Knt_Email2")))
                        _sql_prod = _sql_prod.Replace("@@Operator_Nazwisko@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Nazwisko")))
                        _sql_prod = _sql_prod.Replace("@@Operator_Email@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Email")))
                        _sql_prod = _sql_prod.Replace("@@Operator_Telefon@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Telefon")))

                        _sql_prod = _sql_prod.Replace("@@TrN_OdbEmail@@", SQL_Tekst(_TrwaleNag.Rows(0)("TrN_OdbEmail")))

                        _sql_prod = _sql_prod.Replace("@@Numer_TR_z_opisu@@", SQL_Tekst(_TrwaleNag.Rows(0)("TrN_Opis").ToString.Trim.Replace("Do TR:  ", "")))

                        ' When the child query is empty, the fragment is inserted once, unchanged.
                        ' Any header placeholders in it are filled by the replacements below.
                        If _sql_prod.Trim <> "" Then

                            Dim _Produkty_tresc As String = ""

                            Try
                                ' Example: the fragment "@@Towar@@ x @@Ilosc@@;" with result rows
                                ' (A, 2) and (B, 5) yields "A x 2;B x 5;". With zero rows it
                                ' yields "", which simply removes the marker.
                                Dim _Produkty As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_sql_prod, False, 0)

                                For Each row_p As DataRow In _Produkty.Rows

                                    _Produkty_tresc = _Produkty_tresc & _Produkt
                                    For Each col As DataColumn In _Produkty.Columns
                                        ' Replace scans the whole accumulated text, but earlier
                                        ' fragments have already lost their placeholders, so only
                                        ' the fragment just appended changes, unless a value
                                        ' itself contains a @@Column@@ token.
                                        _Produkty_tresc = _Produkty_tresc.Replace("@@" & col.ColumnName & "@@", row_p(col.ColumnName))
                                    Next

                                Next
                            Catch ex As Exception
                                ' After a failure, the fragments built before it still replace the
                                ' marker below, so the message may list only part of the rows or
                                ' none.
                                oo()
                            End Try

                            ' The marker is rebuilt from the child's ID, so every occurrence of it
                            ' in the message gets the same expansion.
                            _Tresc = _Tresc.Replace("@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@", _Produkty_tresc)

                        Else

                            _Tresc = _Tresc.Replace("@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@", _Produkt)

                        End If


                    End If

                Next

                ' Header and operator placeholders are replaced after the child fragments are
                ' inserted, so fragments can use them too. They are also replaced before the @@SQL
                ' block runs, so that block's query can contain them as escaped text.
                _Tresc = Wstaw_Wartosc(_Tresc, "@@TrN_TrNID@@", _TrwaleNag.Rows(0)("TrN_TrNID"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@TrN_NumerPelny@@", _TrwaleNag.Rows(0)("TrN_NumerPelny"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Platnik_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod1"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Kod@@", _TrwaleNag.Rows(0)("Knt_Kod2"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Platnik_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa1"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa11"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Nazwa1@@", _TrwaleNag.Rows(0)("Knt_Nazwa12"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Nazwisko@@", _Operatorzy_.Rows(0)("Ope_Nazwisko"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Email@@", _Operatorzy_.Rows(0)("Ope_Email"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Telefon@@", _Operatorzy_.Rows(0)("Ope_Telefon"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Platnik_Email@@", _TrwaleNag.Rows(0)("Knt_Email"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Email@@", _TrwaleNag.Rows(0)("Knt_Email1"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Email@@", _TrwaleNag.Rows(0)("Knt_Email2"))
                _Tresc = Wstaw_Wartosc(_Tresc, "@@TrN_OdbEmail@@", _TrwaleNag.Rows(0)("TrN_OdbEmail"))

                _Tresc = Wstaw_Wartosc(_Tresc, "@@TrN_OdbEmail@@", _TrwaleNag.Rows(0)("TrN_OdbEmail"))

                _Tresc = Wstaw_Wartosc(_Tresc, "@@Numer_TR_z_opisu@@", _TrwaleNag.Rows(0)("TrN_Opis").ToString.Trim.Replace("Do TR:  ", ""))

                ' The message's @@SQL block is evaluated last, after all other substitutions, with
                ' the same first-block-only rule.
                _config_pocz = InStr(_Tresc, "@@SQL")
                _config_koniec = InStr(_Tresc, "SQL@@")
                If _config_pocz > 0 And _config_koniec > 0 Then
                    _SQL = Mid(_Tresc, _config_pocz + 5, _config_koniec - (_config_pocz) - 5)
                    If _SQL.Trim <> "" Then
                        Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                        If _DT_SQL.Rows.Count > 0 Then _Tresc = _Tresc.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                    End If

                End If


                ' The constant 1 marks the trade-document path (Wysylka_Serwis passes 2), and
                ' TrN_TypDokumentu goes along as the document type. The three compression
                ' arguments are passed through as they are.
                Wysylka_Poczty(_Adres_eMail, _Temat, _Tresc, _Adresat, pom_row_Email, _TrwaleNag.Rows(0)("TrN_TrNID"), 1, _TrwaleNag.Rows(0)("TrN_NumerPelny"), _TrwaleNag.Rows(0)("TrN_TypDokumentu"), Kompresowac, HasloKompresjiSQL, KasujPoKompresji)

            End If

        Else

            ' Closes the queue entry with an error result and a local timestamp formatted
            ' yyyy-MM-dd HH:mm:ss, and prefixes the result with "Wersja DEMO!!! " in demo mode.
            Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Błąd! Brak dokumentu, może został skasowany ?', " & "JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)

        End If

    End Sub

    ''' <summary>
    ''' Sends the e-mail for one queued service order in the same steps as Wysylka_HAMAG, but with
    ''' SrZ_ placeholders and no payer.
    ''' </summary>
    Sub Wysylka_Serwis(ByVal pom_row_Email As DataRow, _Szablon As DataTable)

        ' Any exception raised in the body is caught and logged, and the queue row is not updated
        ' from here in that case.
        Try
            ' There are only two contractor joins here, so the subject's columns are plain
            ' (Knt_Kod) and the recipient's carry suffix 1 (Knt_Kod1). The same placeholder, such
            ' as @@Podmiot_Kod@@, therefore maps to a different column than on the trade-document
            ' path.
            Dim _SerwisZlecenia As DataTable = Tabela_Select("*", "CDN.SrsZlecenia LEFT OUTER JOIN CDN.Kontrahenci AS Podmiot ON CDN.SrsZlecenia.SrZ_PodmiotId = Podmiot.Knt_KntId LEFT OUTER JOIN CDN.Kontrahenci AS Odbiorca ON CDN.SrsZlecenia.SrZ_OdbID = Odbiorca.Knt_KntId", "(SrZ_SrZID = " & pom_row_Email("JK_OPT_Email_IdDokumentu") & ")", "", False, 0)

            If _SerwisZlecenia.Rows.Count > 0 Then

                ' The operator comes from SrZ_OpeModId. Without an operator row nothing is sent
                ' and the queue row is left as it was.
                Dim _Operatorzy_ As DataTable = Tabela_Select("Ope_Email, Ope_Nazwisko, Ope_Telefon", "CDN.Operatorzy", "(Ope_OpeID = " & _SerwisZlecenia.Rows(0)("SrZ_OpeModId") & ")", "", True, 0)
                If _Operatorzy_.Rows.Count > 0 Then

                    Dim _Adres_eMail As String


                    ' The same sender fallback to the configured SMTP address applies as for trade
                    ' documents.
                    _Adres_eMail = IIf(_Operatorzy_.Rows(0).Item("Ope_Email").ToString.Trim <> "", _Operatorzy_.Rows(0).Item("Ope_Email").ToString.Trim, GenerujDokumenty._SMTP_eMail.Trim)

                    Dim _Temat As String
                    Dim _Tresc As String
                    Dim _Adresat As String
                    Dim _config_pocz As Integer
                    Dim _config_koniec As Integer
                    Dim _SQL As String

                    ' eMail Do: 
                    _Adresat = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Do")
                    ' This path offers @@SrZ_SrZId@@ and @@SrZ_...@@ tokens, with no payer
                    ' placeholders and no @@Numer_TR_z_opisu@@.
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@SrZ_SrZId@@", _SerwisZlecenia.Rows(0)("SrZ_SrZId"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@SrZ_NumerPelny@@", _SerwisZlecenia.Rows(0)("SrZ_NumerPelny"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod1"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa1"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa11"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Podmiot_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@Odbiorca_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email1"))
                    _Adresat = Wstaw_Wartosc(_Adresat, "@@SrZ_OdbEmail@@", _SerwisZlecenia.Rows(0)("SrZ_OdbEmail"))

                    ' The recipient's single @@SQL block is evaluated, and it stays unchanged if
                    ' the query returns no rows.
                    _config_pocz = InStr(_Adresat, "@@SQL")
                    _config_koniec = InStr(_Adresat, "SQL@@")
                    If _config_pocz > 0 And _config_koniec > 0 Then
                        _SQL = Mid(_Adresat, _config_pocz + 5, _config_koniec - (_config_pocz) - 5)
                        If _SQL.Trim <> "" Then
                            Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                            If _DT_SQL.Rows.Count > 0 Then _Adresat = _Adresat.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                        End If

                    End If

                    ' Temat

                    _Temat = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Temat")
                    _Temat = Wstaw_Wartosc(_Temat, "@@SrZ_SrZId@@", _SerwisZlecenia.Rows(0)("SrZ_SrZId"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@SrZ_NumerPelny@@", _SerwisZlecenia.Rows(0)("SrZ_NumerPelny"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod1"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa1"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa11"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Podmiot_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@Odbiorca_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email1"))
                    _Temat = Wstaw_Wartosc(_Temat, "@@SrZ_OdbEmail@@", _SerwisZlecenia.Rows(0)("SrZ_OdbEmail"))

                    ' The first line of SrZ_Opis is the text before the first carriage return, or
                    ' the whole description when there is none.
                    If InStr(_SerwisZlecenia.Rows(0)("SrZ_Opis"), vbCr) > 0 Then
                        _Temat = Wstaw_Wartosc(_Temat, "@@Opis_Dokumentu_1_Linia@@", Mid(_SerwisZlecenia.Rows(0)("SrZ_Opis"), 1, InStr(_SerwisZlecenia.Rows(0)("SrZ_Opis"), vbCr) - 1))
                    Else
                        _Temat = Wstaw_Wartosc(_Temat, "@@Opis_Dokumentu_1_Linia@@", _SerwisZlecenia.Rows(0)("SrZ_Opis"))
                    End If


                    _config_pocz = InStr(_Temat, "@@SQL")
                    _config_koniec = InStr(_Temat, "SQL@@")
                    If _config_pocz > 0 And _config_koniec > 0 Then
                        ' koniec - (pocz + 5) is the same length as koniec - pocz - 5 in the other
                        ' blocks. For "@@SQLselect 1SQL@@" it gives 14 - 6 = 8.
                        _SQL = Mid(_Temat, _config_pocz + 5, _config_koniec - (_config_pocz + 5))
                        If _SQL.Trim <> "" Then
                            Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                            If _DT_SQL.Rows.Count > 0 Then _Temat = _Temat.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                        End If

                    End If


                    ' Treść

                    _Tresc = _Szablon.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
                    ' Child templates are chosen by the queue row's template ID, exactly as for
                    ' trade documents.
                    Dim _SubProduktZal_tresc As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = " & pom_row_Email("JK_OPT_Email_SzablonyID"), "", False, 0)

                    For Each row As DataRow In _SubProduktZal_tresc.Rows

                        If InStr(_Tresc, "@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@") > 0 Then

                            Dim _Produkt As String = row("JK_OPT_Email_Szablony_Wiadomosc")
                            Dim _sql_prod As String = row("JK_OPT_Email_Szablony_ZapytanieSQL")

                            ' Child queries receive service-order and operator values with quotes
                            ' doubled, while TrN_ tokens are left untouched.
                            _sql_prod = _sql_prod.Replace("@@SrZ_SrZId@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("SrZ_SrZId")))
                            _sql_prod = _sql_prod.Replace("@@SrZ_NumerPelny@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("SrZ_NumerPelny")))
                            _sql_prod = _sql_prod.Replace("@@Podmiot_Kod@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Kod")))
                            _sql_prod = _sql_prod.Replace("@@Odbiorca_Kod@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Kod1")))
                            _sql_prod = _sql_prod.Replace("@@Podmiot_Nazwa1@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Nazwa1")))
                            _sql_prod = _sql_prod.Replace("@@Odbiorca_Nazwa1@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Nazwa11")))
                            _sql_prod = _sql_prod.Replace("@@Podmiot_Email@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Email")))
                            _sql_prod = _sql_prod.Replace("@@Odbiorca_Email@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("Knt_Email1")))
                            _sql_prod = _sql_prod.Replace("@@Operator_Nazwisko@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Nazwisko")))
                            _sql_prod = _sql_prod.Replace("@@Operator_Email@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Email")))
                            _sql_prod = _sql_prod.Replace("@@Operator_Telefon@@", SQL_Tekst(_Operatorzy_.Rows(0)("Ope_Telefon")))
                            _sql_prod = _sql_prod.Replace("@@SrZ_OdbEmail@@", SQL_Tekst(_SerwisZlecenia.Rows(0)("SrZ_OdbEmail")))

                            ' An empty child query inserts the fragment once, unchanged.
                            If _sql_prod.Trim <> "" Then

                                Dim _Produkty_tresc As String = ""

                                Try
                                    Dim _Produkty As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_sql_prod, False, 0)

                                    For Each row_p As DataRow In _Produkty.Rows

                                        ' Each result row appends one copy of the fragment and
                                        ' fills its @@Column@@ tokens from that row.
                                        _Produkty_tresc = _Produkty_tresc & _Produkt
                                        For Each col As DataColumn In _Produkty.Columns
                                            _Produkty_tresc = _Produkty_tresc.Replace("@@" & col.ColumnName & "@@", row_p(col.ColumnName))
                                        Next

                                    Next
                                Catch ex As Exception
                                    ' Fragments built before a failure are kept and inserted.
                                    oo()
                                End Try

                                _Tresc = _Tresc.Replace("@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@", _Produkty_tresc)

                            Else

                                _Tresc = _Tresc.Replace("@@ZALEZNY" & row("JK_OPT_Email_Szablony_ID") & "@@", _Produkt)

                            End If

                        End If

                    Next


                    ' These replacements run after child expansion and before the @@SQL block, for
                    ' the same reasons as in Wysylka_HAMAG.
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@SrZ_SrZId@@", _SerwisZlecenia.Rows(0)("SrZ_SrZId"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@SrZ_NumerPelny@@", _SerwisZlecenia.Rows(0)("SrZ_NumerPelny"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Kod@@", _SerwisZlecenia.Rows(0)("Knt_Kod1"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa1"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Nazwa1@@", _SerwisZlecenia.Rows(0)("Knt_Nazwa11"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Nazwisko@@", _Operatorzy_.Rows(0)("Ope_Nazwisko"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Email@@", _Operatorzy_.Rows(0)("Ope_Email"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Operator_Telefon@@", _Operatorzy_.Rows(0)("Ope_Telefon"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Podmiot_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@Odbiorca_Email@@", _SerwisZlecenia.Rows(0)("Knt_Email1"))
                    _Tresc = Wstaw_Wartosc(_Tresc, "@@SrZ_OdbEmail@@", _SerwisZlecenia.Rows(0)("SrZ_OdbEmail"))


                    ' The message's first @@SQL block is evaluated last.
                    _config_pocz = InStr(_Tresc, "@@SQL")
                    _config_koniec = InStr(_Tresc, "SQL@@")
                    If _config_pocz > 0 And _config_koniec > 0 Then
                        _SQL = Mid(_Tresc, _config_pocz + 5, _config_koniec - (_config_pocz) - 5)
                        If _SQL.Trim <> "" Then
                            Dim _DT_SQL As DataTable = Tabela_WykonajPolecenie_ExecuteReader(_SQL, False, 0)
                            If _DT_SQL.Rows.Count > 0 Then _Tresc = _Tresc.Replace("@@SQL" & _SQL & "SQL@@", _DT_SQL.Rows(0).Item(0))

                        End If

                    End If


                    ' The constant 2 marks the service-order path, and -1 is passed in place of a
                    ' trade document type.
                    Wysylka_Poczty(_Adres_eMail, _Temat, _Tresc, _Adresat, pom_row_Email, _SerwisZlecenia.Rows(0)("SrZ_SrZId"), 2, _SerwisZlecenia.Rows(0)("SrZ_NumerPelny"), -1, Kompresowac, HasloKompresjiSQL, KasujPoKompresji)

                End If

            Else

                ' Closes the queue entry with the same error text and timestamp format as the
                ' trade-document path.
                Tabela_WykonajPolecenie("update  JK_OPT_Email set JK_OPT_Email_Zakonczony = 1, JK_OPT_Email_Rezultat = N'" & IIf(_Czy_Wersja_Demo, "Wersja DEMO!!! ", "") & "Błąd! Brak dokumentu, może został skasowany ?', " & "JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' where JK_OPT_Email_ID = " & pom_row_Email("JK_OPT_Email_ID"), False, 0)

            End If

        Catch ex As Exception
            ' The path-type text and ex.Message are joined without a separator.
            LOG_Zapisz_do_LOGu("Błąd! Wysyłka poczty Typ Dokumentu = 2" & ex.Message, "", "Ścieżka do plików LOG")
        End Try

    End Sub

    Private Function Wstaw_Wartosc(ByVal _Tekst As String, ByVal _Pole As String, ByVal _Wartosc As Object) As String
        ' Między @@SQL i SQL@@ wartość trafia do zapytania jako tekst literału SQL (SQL_Tekst)
        Dim _pocz As Integer = InStr(_Tekst, "@@SQL")
        Dim _koniec As Integer = InStr(_Tekst, "SQL@@")
        ' Mid(1, pocz + 4) ends with "@@SQL", the middle part is the query text, and Mid(koniec)
        ' starts with "SQL@@". Only the middle part is escaped, and the three parts join back into
        ' the full text.
        If _pocz > 0 And _koniec > 0 Then Return Mid(_Tekst, 1, _pocz + 4).Replace(_Pole, _Wartosc) & Mid(_Tekst, _pocz + 5, _koniec - _pocz - 5).Replace(_Pole, SQL_Tekst(_Wartosc)) & Mid(_Tekst, _koniec).Replace(_Pole, _Wartosc)
        ' Without a complete block the value is inserted as it is, with no escaping.
        Return _Tekst.Replace(_Pole, _Wartosc)
    End Function

    ''' <summary>
    ''' CStr turns the value into text, and doubling each single quote keeps it from ending a '...'
    ''' literal early, so O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SQL_Tekst(ByVal _Wartosc As Object) As String
        ' Wartość wstawiana do zapytania jako tekst literału SQL
        Return CStr(_Wartosc).Replace("'", "''")
    End Function

End Module
