Imports System.IO
Imports JK_Bibliotekax_4.JK_Rejestry
Imports MimeKit

' Sending the queue from "Wyślij teraz!" of the started program: rows the test inserts, mails that
' reach the SMTP listener, outcomes written on the rows.
Public Class WysylkaTesty
    ''' <summary>
    ''' Written as the scanned file's content in cdn.danebinarne and compared with what arrives in
    ''' the mail, zipped or not.
    ''' </summary>
    Private Const PDF_BAJTY As String = "%PDF-1.4 skan"

    ' Proof of delivery of trade document "id": service order 40 + id, POD document 50 + id with file 60 + id.
    Private Shared Sub POD(ByVal id As Integer, ByVal nazwa As String)
        Wykonaj("insert into cdn.srszlecenia (srz_srzid, srz_numerpelny) values (40 + @p0, 'SRS')", id)
        Wykonaj("insert into cdn.doknag values (50 + @p0, 'POD'); insert into cdn.doknagpliki values (60 + @p0, 50 + @p0)", id)
        ' For id 12 the chain is: file 72 belongs to POD 62, POD 62 is linked to order 52, and
        ' order 52 is linked to trade document 12.
        Wykonaj("insert into cdn.dokrelacje values (50 + @p0, 40 + @p0), (40 + @p0, @p0)", id)
        Wykonaj("insert into cdn.danebinarne values (60 + @p0, @p1, 0, 13, @p2)", id, nazwa, System.Text.Encoding.ASCII.GetBytes(PDF_BAJTY))
    End Sub

    Private Shared Sub Wyslij(ByVal okno As JK_OPT_Email.Form1)
        okno.Button_WyslijTeraz.PerformClick()
    End Sub

    ''' <summary>
    ''' Names are sorted so the checks do not depend on attachment order, and each attachment is
    ''' cast to MimePart to read its file name.
    ''' </summary>
    Private Shared Function Zalaczniki(ByVal mail As MimeMessage) As String()
        Return mail.Attachments.Select(Function(a) CType(a, MimePart).FileName).OrderBy(Function(n) n).ToArray
    End Function

    <Fact>
    Public Sub Dokument_handlowy_idzie_z_wypelnionym_szablonem_i_swoimi_plikami()
        ' The DW setting adds dw@localhost as a copy.
        Od_Nowa("Dodatkowo wysyłaj na adres DW", "dw@localhost")
        Dim okno = Uruchom()
        Dokument_Handlowy(12, 320)
        ' The apostrophe must come through both in the body text and inside the quoted literal of
        ' the embedded SQL, which has to find the payer and return its code PLAT.
        Wykonaj("update cdn.kontrahenci set knt_nazwa1 = 'Płatnik O''Brien' where knt_kntid = 1")
        ' An @@SQL…SQL@@ token is replaced by its query's result, here ab in the subject.
        ' Placeholders inside a query are filled in first, as the body's query on the payer name
        ' shows.
        Dim glowny As Integer = Szablon(1, "@@Odbiorca_Email@@", "Faktura @@TrN_NumerPelny@@ (@@Opis_Dokumentu_1_Linia@@) @@SQLselect 'a' + 'b'SQL@@",
                                       "<p>@@Platnik_Nazwa1@@, @@Odbiorca_Kod@@, @@Operator_Nazwisko@@ @@Operator_Telefon@@</p><ul>@@ZALEZNY0@@</ul>@@SQLselect knt_kod from cdn.kontrahenci where knt_nazwa1 = '@@Platnik_Nazwa1@@'SQL@@")
        ' A child of glowny with its own query; each result row renders the child body. With
        ' TrN_TrNID 12 and payer code PLAT, the two rows give <li>A 12</li><li>B 12</li>.
        Dim zalezny As Integer = Szablon(-1, "", "", "<li>@@poz@@ @@ile@@</li>", glowny, "select k as ""poz"", @@TrN_TrNID@@ as ""ile"" from (values ('A'), ('B')) t(k) where '@@Platnik_Kod@@' = 'PLAT'")
        ' The main body names the child by its id, which is known only after the child is created,
        ' so ZALEZNY0 becomes ZALEZNY followed by that id.
        Wykonaj("update jk_opt_email_szablony set jk_opt_email_szablony_wiadomosc = replace(jk_opt_email_szablony_wiadomosc, 'ZALEZNY0', 'ZALEZNY' || @p0) where jk_opt_email_szablony_id = @p1", zalezny, glowny)
        ' Only 12.pdf and 12_a.pdf are expected as attachments; 120.pdf also starts with 12 but is
        ' not picked up.
        For Each plik As String In {"12.pdf", "12_a.pdf", "120.pdf"}
            File.WriteAllText(Path.Combine(Folder, plik), plik)
        Next
        Dim id As Integer = Zadanie(1, 12, glowny)

        Wyslij(okno)
        Zamknij(okno)

        Dim mail As MimeMessage = Maile().Single
        Assert.Equal({KONTO}, mail.To.Mailboxes.Select(Function(m) m.Address))
        Assert.Equal({KONTO, "dw@localhost"}, mail.Cc.Mailboxes.Select(Function(m) m.Address))
        Assert.Equal("operator@localhost", mail.From.Mailboxes.Single.Address)
        ' The mail subject carries the DEMO prefix, but the subject stored on the row does not.
        Assert.Equal("Wersja DEMO!!! Faktura FS/12/2026 (Do TR:  TR/7) ab", mail.Subject)
        Assert.Equal("<p>Płatnik O'Brien, ODB, Kowalski 123-456</p><ul><li>A 12</li><li>B 12</li></ul>PLAT", mail.HtmlBody.TrimEnd)
        Assert.Equal({"12.pdf", "12_a.pdf"}, Zalaczniki(mail))
        Dim rekord As DataRow = Wiersz("select * from jk_opt_email where jk_opt_email_id = @p0", id)
        ' Both flags are set on success.
        Assert.Equal({True, True}, {rekord("jk_opt_email_zakonczony"), rekord("jk_opt_email_poprawnie")})
        Assert.Equal("Wersja DEMO!!! Wysłano.", rekord("jk_opt_email_rezultat"))
        Assert.Equal("odbiorca@firma.pl", rekord("jk_opt_email_adresat"))
        Assert.Equal("Faktura FS/12/2026 (Do TR:  TR/7) ab", rekord("jk_opt_email_temat"))
    End Sub

    <Fact>
    Public Sub Zlecenie_serwisowe_idzie_przez_swoj_szablon()
        Od_Nowa()
        Dim okno = Uruchom()
        Dokument_Handlowy(1, 320)
        Wykonaj("update cdn.kontrahenci set knt_nazwa1 = 'Podmiot O''Neil' where knt_kntid = 2")
        Wykonaj("insert into cdn.srszlecenia values (31, 'SRW/31/2026', 2, 3, 5, 'serwis@firma.pl', 'Naprawa drukarki')")
        File.WriteAllText(Path.Combine(Folder, "31.pdf"), "zlecenie")
        ' Type 2 is a service order: its own fields fill the template, the order's address becomes
        ' the recipient, and 31.pdf is attached by the order's id.
        Dim id As Integer = Zadanie(2, 31, Szablon(2, "@@SrZ_OdbEmail@@", "Zlecenie @@SrZ_NumerPelny@@: @@Opis_Dokumentu_1_Linia@@", "@@Podmiot_Nazwa1@@ / @@Odbiorca_Email@@ / @@SQLselect count(*) from cdn.srszlecenia, cdn.kontrahenci where srz_srzid = @@SrZ_SrZId@@ and knt_nazwa1 = '@@Podmiot_Nazwa1@@'SQL@@"))

        Wyslij(okno)
        Zamknij(okno)

        Dim mail As MimeMessage = Maile().Single
        Assert.Equal("Wersja DEMO!!! Zlecenie SRW/31/2026: Naprawa drukarki", mail.Subject)
        ' The count query finds the apostrophe-bearing name through its quoted literal and returns
        ' 1.
        Assert.Equal("Podmiot O'Neil / odbiorca@firma.pl / 1", mail.HtmlBody.TrimEnd)
        Assert.Equal({"31.pdf"}, Zalaczniki(mail))
        Dim rekord As DataRow = Wiersz("select * from jk_opt_email where jk_opt_email_id = @p0", id)
        Assert.Equal("Wersja DEMO!!! Wysłano.", rekord("jk_opt_email_rezultat"))
        Assert.Equal("serwis@firma.pl", rekord("jk_opt_email_adresat"))
    End Sub

    <Fact>
    Public Sub Potwierdzenie_dostawy_idzie_w_ZIPie_z_haslem_z_ustawienia_a_kopia_znika()
        ' Three setting pairs: compress to ZIP, a SQL query whose result becomes the ZIP password,
        ' and deletion of the source copy after compression.
        Od_Nowa("Czy kompresować dokumenty do ZIP <Tak/Nie>", "Tak", "Hasło dla ZIPa - zapytanie SQL", "'tajne' + 'X'", "Skasuj plik źródłowy po kompresji <Tak/Nie>", "Tak")
        Dim okno = Uruchom()
        Dokument_Handlowy(12, 302)
        POD(12, "skan.pdf")
        Zadanie(1, 12, Szablon(1, "@@TrN_OdbEmail@@", "POD @@TrN_NumerPelny@@", "W załączniku."))
        Wyslij(okno)
        Zamknij(okno)

        Dim mail As MimeMessage = Maile().Single
        ' The POD file is sent zipped under POD_ plus its stored name: POD_skan.pdf.zip.
        Assert.Equal({"POD_skan.pdf.zip"}, Zalaczniki(mail))
        ' No POD_skan.pdf is left in Folder, in line with the deletion setting.
        Assert.False(File.Exists(Path.Combine(Folder, "POD_skan.pdf")))
        Using zip As New MemoryStream
            CType(mail.Attachments.Single, MimePart).Content.DecodeTo(zip)
            ' Rewound after decoding so that the ZIP reader starts at the first byte.
            zip.Position = 0
            Dim wpis As Ionic.Zip.ZipEntry = Ionic.Zip.ZipFile.Read(zip).Entries.Single
            Assert.Equal(Ionic.Zip.EncryptionAlgorithm.WinZipAes256, wpis.Encryption)
            Using plik As New MemoryStream
                ' The password is the result of the setting's query: 'tajne' + 'X' gives tajneX.
                wpis.ExtractWithPassword(plik, "tajneX")
                Assert.Equal(PDF_BAJTY, System.Text.Encoding.ASCII.GetString(plik.ToArray))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Potwierdzenie_dostawy_bez_ZIPa_idzie_jako_plik_a_nieznany_format_jest_pomijany()
        Od_Nowa()
        Dim okno = Uruchom()
        Dokument_Handlowy(12, 302)
        POD(12, "skan.jpg")
        Dokument_Handlowy(13, 302)
        ' The .doc file is not attached, so that mail goes without attachments, while the .jpg
        ' goes as it is.
        POD(13, "skan.doc")
        Dim wzor As Integer = Szablon(1, "@@TrN_OdbEmail@@", "POD @@TrN_NumerPelny@@", "W załączniku.")
        Zadanie(1, 12, wzor)
        Zadanie(1, 13, wzor)
        Wyslij(okno)
        Zamknij(okno)

        ' Keyed by subject, which throws if two mails share one; each of the two documents gives
        ' its own subject.
        Dim poczta = Maile().ToDictionary(Function(m) m.Subject)
        Assert.Equal({"POD_skan.jpg"}, Zalaczniki(poczta("Wersja DEMO!!! POD FS/12/2026")))
        Using plik As New MemoryStream
            CType(poczta("Wersja DEMO!!! POD FS/12/2026").Attachments.Single, MimePart).Content.DecodeTo(plik)
            Assert.Equal(PDF_BAJTY, System.Text.Encoding.ASCII.GetString(plik.ToArray))
        End Using
        Assert.Empty(Zalaczniki(poczta("Wersja DEMO!!! POD FS/13/2026")))
    End Sub

    <Fact>
    Public Sub Bledy_zapisuja_sie_na_zadaniu_a_brak_adresata_zglasza_mailem()
        Od_Nowa("Wysyłaj komunikaty o błędach do:", "admin@localhost")
        Dim okno = Uruchom()
        ' The recipient's email is empty, so @@Odbiorca_Email@@ resolves to nothing.
        Dokument_Handlowy(12, 320, emailOdbiorcy:="")
        Dim wzor As Integer = Szablon(1, "@@Odbiorca_Email@@", "Faktura @@TrN_NumerPelny@@", "Treść")
        ' Three failing jobs: template 999 does not exist, document 404 does not exist, and
        ' document 12 has no recipient address.
        Dim bezSzablonu As Integer = Zadanie(1, 12, 999)
        Dim bezDokumentu As Integer = Zadanie(1, 404, wzor)
        Dim bezAdresata As Integer = Zadanie(1, 12, wzor)
        Wyslij(okno)

        Assert.Equal("Wersja DEMO!!! Błąd! Brak szablonu o ID = 999", Rezultat(bezSzablonu))
        Assert.Equal("Wersja DEMO!!! Błąd! Brak dokumentu, może został skasowany ?", Rezultat(bezDokumentu))
        Assert.Equal("Wersja DEMO!!! Błąd! Brak adresu DO.", Rezultat(bezAdresata))
        ' Only the missing-address error is mailed to the admin address; the other two leave just
        ' their result on the job.
        Dim komunikat As MimeMessage = Maile().Single
        Assert.Equal({"admin@localhost"}, komunikat.To.Mailboxes.Select(Function(m) m.Address))
        Assert.Equal("!!!BŁĄD WYSYŁKI POCZTY!!!", komunikat.Subject)
        Assert.Contains("Błąd wysyłki poczty (NumerPelny: FS/12/2026 ; TypDokumentu: 1 ; ID dok: 12)", komunikat.TextBody)

        ' Nothing listens on port 1: the SMTP server refuses.
        Rejestr_Zapisz("SMTP_Port", "1")
        ' Gives the recipient an address again, so the next job gets as far as the SMTP send and
        ' fails there.
        Wykonaj("update cdn.kontrahenci set knt_email = 'odbiorca@firma.pl'")
        Dim odrzucone As Integer = Zadanie(1, 12, wzor)
        Wyslij(okno)
        Zamknij(okno)
        Assert.StartsWith("Wersja DEMO!!! Błąd! ", Rezultat(odrzucone))
        ' Returns a value only for a finished job, so this checks both that the job ended and that
        ' it is marked as not correct.
        Assert.Equal(False, Wykonaj("select jk_opt_email_poprawnie from jk_opt_email where jk_opt_email_id = @p0 and jk_opt_email_zakonczony = 1", odrzucone))
    End Sub
End Class
