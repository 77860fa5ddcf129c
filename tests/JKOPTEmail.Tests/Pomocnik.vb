Imports System.IO
Imports System.Reflection
Imports JK_Bibliotekax_4.JK_Rejestry
Imports MimeKit
Imports System.Net
Imports System.Net.Sockets
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: the database of stubs/start-postgres.sh, an SMTP listener on localhost, the
' settings as a user saves them in the settings window, and the user's answers to modal windows.
Public Module Pomocnik
    ''' <summary>
    ''' This is the same string as the default of the setting "Połączenie z bazą danych", so the
    ''' program reaches the tests' database without the tests storing that setting.
    ''' </summary>
    Public Const POLACZENIE As String = "Host=localhost;Port=5433;Database=optima;Username=postgres"
    Public Const KONTO As String = "konto@localhost"
    ''' <summary>
    ''' Holds the logs and the PDFs; Od_Nowa wipes it for each test.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "jk_opt_email_testy")
    ''' <summary>
    ''' Filled by the listener thread and read by the tests, so every access goes through SyncLock.
    ''' </summary>
    Private ReadOnly Odebrane As New List(Of MimeMessage)
    ''' <summary>
    ''' Started once and kept for the whole test run. Port 2525 is the SMTP_Port that Od_Nowa
    ''' stores.
    ''' </summary>
    Private Serwer As TcpListener

    ' An empty database without the program's tables, no mail, and the settings that a user saved
    ' (with "ustawienia": name, value, name, value, ... instead of the usual ones).
    Public Sub Od_Nowa(ByVal ParamArray ustawienia() As String)
        ' Dropping the program's two tables makes every test meet the database as on a first
        ' start. The document tables that the tests fill are emptied.
        Wykonaj("drop table if exists jk_opt_email, jk_opt_email_szablony; truncate cdn.tranag, cdn.kontrahenci, cdn.operatorzy, cdn.srszlecenia, cdn.dokrelacje, cdn.doknag, cdn.doknagpliki, cdn.danebinarne")
        ' Only the first call starts the listener; later calls reuse it and just clear what it has
        ' received.
        If Serwer Is Nothing Then
            Serwer = New TcpListener(IPAddress.Loopback, 2525)
            Serwer.Start()
            Dim watek As New Threading.Thread(AddressOf Odbieraj) With {.IsBackground = True}
            watek.Start()
        End If
        SyncLock Odebrane
            Odebrane.Clear()
        End SyncLock
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        ' Each value is stored as a string, the way the settings window saves it. The ZIP password
        ' setting is an SQL expression, here a quoted literal.
        For Each u As String() In {({"SMTP_Serwer", "localhost"}), ({"SMTP_Port", "2525"}), ({"SMTP_eMail", KONTO}), ({"SMTP_Wylaczone", "False"}),
                                   ({"Ścieżka do plików LOG", Folder}), ({"Ścieżka do plików PDF", Folder}), ({"Czy automat", "0"}),
                                   ({"Dodatkowo wysyłaj na adres DW", ""}), ({"Wysyłaj komunikaty o błędach do:", ""}), ({"Co ile sekund sprawdzać zadania", "10"}),
                                   ({"Czy po błędzie próbować ponownie <Tak/Nie>", "Nie"}), ({"Czy kompresować dokumenty do ZIP <Tak/Nie>", "Nie"}),
                                   ({"Skasuj plik źródłowy po kompresji <Tak/Nie>", "Nie"}), ({"Hasło dla ZIPa - zapytanie SQL", "'JK_OPTEmail'"})}
            Rejestr_Zapisz(u(0), u(1))
        Next
        ' Name/value pairs are applied after the defaults, so they override them. An odd count
        ' puts ustawienia(i + 1) out of range.
        For i As Integer = 0 To ustawienia.Length - 1 Step 2
            Rejestr_Zapisz(ustawienia(i), ustawienia(i + 1))
        Next
    End Sub

    ' Three contractors (payer, subject, recipient), operator 5 and trade document "id".
    Public Sub Dokument_Handlowy(ByVal id As Integer, ByVal typ As Integer, Optional ByVal emailOdbiorcy As String = "odbiorca@firma.pl")
        ' The contractors and the operator are inserted only while the table is empty. Later
        ' documents of the same test share them, and emailOdbiorcy counts only on the first call.
        If Wykonaj("select count(*) from cdn.kontrahenci") = 0 Then
            Wykonaj("insert into cdn.kontrahenci values (1, 'PLAT', 'Płatnik SA', 'platnik@firma.pl'), (2, 'POD', 'Podmiot SA', 'podmiot@firma.pl'), (3, 'ODB', 'Odbiorca SA', @p0)", emailOdbiorcy)
            Wykonaj("insert into cdn.operatorzy values (5, 'Kowalski', 'operator@localhost', '123-456')")
        End If
        ' The document's description holds two lines joined by CR LF.
        Wykonaj("insert into cdn.tranag values (@p0, @p1, @p2, 1, 2, 3, 5, 'trn@firma.pl', @p3)", id, typ, "FS/" & id & "/2026", "Do TR:  TR/7" & vbCr & vbLf & "druga linia")
    End Sub

    Public Function Szablon(ByVal typ As Integer, ByVal adresat As String, ByVal temat As String, ByVal tresc As String, Optional ByVal rodzic As Integer = -1, Optional ByVal zapytanie As String = "") As Integer
        ' A fresh Guid gives every template its own name; the new ID comes back through
        ' "returning".
        Return Wykonaj("insert into jk_opt_email_szablony (jk_opt_email_szablony_parentid, jk_opt_email_szablony_typdokumentu, jk_opt_email_szablony_nazwa, jk_opt_email_szablony_do, jk_opt_email_szablony_temat, jk_opt_email_szablony_wiadomosc, jk_opt_email_szablony_zapytaniesql) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6) returning jk_opt_email_szablony_id",
                       rodzic, typ, "szablon " & Guid.NewGuid.ToString, adresat, temat, tresc, zapytanie)
    End Function

    Public Function Zadanie(ByVal typ As Integer, ByVal dokument As Integer, ByVal szablon As Integer) As Integer
        ' Returns the new job's ID; every other column keeps the table's default.
        Return Wykonaj("insert into jk_opt_email (jk_opt_email_typdokumentu, jk_opt_email_iddokumentu, jk_opt_email_szablonyid) values (@p0, @p1, @p2) returning jk_opt_email_id", typ, dokument, szablon)
    End Function

    ' Runs SQL with the values as parameters @p0, @p1, ...; returns the first column of the first row.
    Public Function Wykonaj(ByVal sql As String, ByVal ParamArray wartosci() As Object) As Object
        ' Unlike the program's own SQL helper, this sends the SQL as written, with no T-SQL
        ' translation, and lets an exception reach the test. ExecuteScalar gives Nothing when the
        ' statement returns no rows.
        Using c As New NpgsqlConnection(POLACZENIE), polecenie As New NpgsqlCommand(sql, c)
            For i As Integer = 0 To wartosci.Length - 1
                polecenie.Parameters.AddWithValue("p" & i, wartosci(i))
            Next
            c.Open()
            Return polecenie.ExecuteScalar()
        End Using
    End Function

    Public Function Rezultat(ByVal zadanie As Integer) As String
        Return Wykonaj("select jk_opt_email_rezultat from jk_opt_email where jk_opt_email_id = @p0", zadanie)
    End Function

    Public Function Wiersz(ByVal sql As String, ByVal ParamArray wartosci() As Object) As DataRow
        Dim tabela As New DataTable
        Using c As New NpgsqlConnection(POLACZENIE), adapter As New NpgsqlDataAdapter(sql, c)
            For i As Integer = 0 To wartosci.Length - 1
                adapter.SelectCommand.Parameters.AddWithValue("p" & i, wartosci(i))
            Next
            adapter.Fill(tabela)
        End Using
        ' Nothing when the query finds no row.
        Return If(tabela.Rows.Count > 0, tabela.Rows(0), Nothing)
    End Function

    Public Function Maile() As List(Of MimeMessage)
        SyncLock Odebrane
            ' Returns a copy, so the test can enumerate it while the listener keeps adding.
            Return Odebrane.ToList
        End SyncLock
    End Function

    ' The SMTP listener: takes every message (one connection at a time) and keeps it.
    Private Sub Odbieraj()
        ' The next AcceptTcpClient runs only after a session ends with QUIT or a closed stream.
        ' Every command other than QUIT, the end of the message included, is answered "250 OK".
        Do
            Using klient As TcpClient = Serwer.AcceptTcpClient(), strumien As NetworkStream = klient.GetStream(),
                  czytnik As New StreamReader(strumien, System.Text.Encoding.UTF8), pisarz As New StreamWriter(strumien) With {.AutoFlush = True, .NewLine = vbCrLf}
                pisarz.WriteLine("220 localhost")
                Do
                    Dim polecenie As String = czytnik.ReadLine()
                    If polecenie Is Nothing OrElse polecenie.ToUpper.StartsWith("QUIT") Then Exit Do
                    If polecenie.ToUpper = "DATA" Then
                        pisarz.WriteLine("354 dalej")
                        Dim tresc As New System.Text.StringBuilder
                        Dim linia As String = czytnik.ReadLine()
                        Do While linia <> "."
                            ' A leading dot is dropped, which undoes the dot-stuffing that SMTP
                            ' applies to lines starting with ".".
                            tresc.Append(If(linia.StartsWith("."), linia.Substring(1), linia)).Append(vbCrLf)
                            linia = czytnik.ReadLine()
                        Loop
                        SyncLock Odebrane
                            ' MimeKit parses the collected text, so the tests can read the
                            ' headers, body and attachments.
                            Odebrane.Add(MimeMessage.Load(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(tresc.ToString))))
                        End SyncLock
                    End If
                    pisarz.WriteLine("250 OK")
                Loop
                pisarz.WriteLine("221 koniec")
            End Using
        Loop
    End Sub

    ' The program as My.Application starts it: Form1 created and shown, the DEMO notice answered.
    Public Function Uruchom() As JK_OPT_Email.Form1
        ' The answerer must run before New and Show, because the notice appears during them as a
        ' modal window. Ending the Using stops it answering later windows.
        Using Odpowiadaj(Function(f) Kliknij(f, "OK"))
            Dim okno As New JK_OPT_Email.Form1
            okno.Show()
            Return okno
        End Using
    End Function

    ' Hides the window (answer "Ukryj" to the closing question) and frees it.
    Public Sub Zamknij(ByVal okno As Form)
        ' After "Ukryj", Close only hides the window, so Dispose is what frees it.
        Using Odpowiadaj(Function(f) Kliknij(f, "Ukryj"))
            okno.Close()
        End Using
        okno.Dispose()
    End Sub

    ' Lets the program work (timers, window manager) until the condition holds, 10 seconds at most.
    Public Sub Czekaj(ByVal warunek As Func(Of Boolean))
        ' Application.DoEvents lets WinForms timers and window messages run on this thread. After
        ' 10 seconds the loop just returns, leaving the verdict to the caller's asserts.
        Dim koniec As Date = Now.AddSeconds(10)
        Do Until warunek() OrElse Now > koniec
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' While the result lives, every modal window is offered to "odpowiedz" (the user) until it answers.
    Public Function Odpowiadaj(ByVal odpowiedz As Func(Of Form, Boolean)) As IDisposable
        ' A WinForms Timer ticks on the UI thread, also inside the message loop of a dialog shown
        ' with ShowDialog, so it can answer windows that block the test code. The form list is
        ' copied because answering closes forms. A tick stops after the first form it answers, and
        ' a False answer leaves the window for later ticks. Disposing the returned timer stops it.
        Dim zegar As New Timer With {.Interval = 50}
        AddHandler zegar.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If f.Modal AndAlso f.Visible AndAlso odpowiedz(f) Then Exit For
                                   Next
                               End Sub
        zegar.Start()
        Return zegar
    End Function

    ' Answers "OK" to every message and keeps its text.
    Public Function Odpowiadaj_OK(ByVal komunikaty As List(Of String)) As IDisposable
        Return Odpowiadaj(Function(f)
                              ' The window's text is taken before the click closes it.
                              komunikaty.Add(Tekst_Okna(f))
                              Return Kliknij(f, "OK")
                          End Function)
    End Function

    Public Function Kliknij(ByVal okno As Control, ByVal tekst As String) As Boolean
        ' The search goes depth-first through nested containers and clicks the first Button with
        ' exactly this text. False means the answerer waits for a later tick.
        For Each c As Control In okno.Controls
            If TypeOf c Is Button AndAlso c.Text = tekst Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If Kliknij(c, tekst) Then Return True
        Next
        Return False
    End Function

    Public Function Tekst_Okna(ByVal okno As Control) As String
        ' Joins the texts of all nested controls with spaces, each container's text before those
        ' of its children.
        Return String.Join(" ", okno.Controls.Cast(Of Control).Select(Function(c) c.Text & " " & Tekst_Okna(c)))
    End Function

    ' Raises a control's event as a click of the user does (its protected On... method).
    Public Sub Zdarzenie(ByVal obiekt As Object, ByVal metoda As String, ByVal argumenty As EventArgs)
        ' The lookup matches the exact runtime type of "argumenty", so that type must be the On
        ' method's parameter type. NonPublic reaches the protected methods.
        obiekt.GetType().GetMethod(metoda, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {argumenty.GetType()}, Nothing).Invoke(obiekt, {argumenty})
    End Sub
End Module
