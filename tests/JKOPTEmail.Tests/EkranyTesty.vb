Imports System.IO
Imports JK_Bibliotekax_4.JK_Rejestry

' The main window: queue view, delete, preview and resend, automatic mode, tray, settings.
Public Class EkranyTesty
    ''' <summary>
    ''' Reads the job IDs in the grid's current row order, so an assert on the array checks both
    ''' which jobs a filter shows and how they are sorted.
    ''' </summary>
    Private Shared Function ID_w_siatce(ByVal okno As JK_OPT_Email.Form1) As Integer()
        Return okno.DGV_Elem.Rows.Cast(Of DataGridViewRow).Select(Function(w) CInt(w.Cells("DGV_JK_OPT_Email_ID").Value)).ToArray
    End Function

    ''' <summary>
    ''' Od_Nowa dropped the table, so the IDs of this insert run from 1 to 103, and "n &lt;= 2"
    ''' leaves jobs 1 and 2 waiting while 3 to 103 are finished. The expected views are: waiting as
    ''' 2, 1 (newest first); sent as the 100 newest finished jobs, 103 down to 4, which is Range(4,
    ''' 100) reversed; and both types as all 103.
    ''' </summary>
    <Fact>
    Public Sub Filtry_kolejki_pokazuja_czekajace_sto_ostatnich_wyslanych_albo_wszystkie()
        Od_Nowa()
        Dim okno = Uruchom()
        Wykonaj("insert into jk_opt_email (jk_opt_email_typdokumentu, jk_opt_email_iddokumentu, jk_opt_email_szablonyid, jk_opt_email_zakonczony) select 1, n, 1, case when n <= 2 then 0 else 1 end from generate_series(1, 103) n")
        ' The rows are inserted behind the program's back, so Refresh reloads the grid. The radio
        ' buttons below reload it themselves when checked, with no further refresh.
        okno.Button_Odswiez.PerformClick()
        Assert.Equal({2, 1}, ID_w_siatce(okno))
        okno.RadioButton_Wyslane.Checked = True
        Assert.Equal(Enumerable.Range(4, 100).Reverse, ID_w_siatce(okno))
        okno.RadioButton_ObaTypy.Checked = True
        Assert.Equal(103, ID_w_siatce(okno).Length)
        Zamknij(okno)
    End Sub

    ''' <summary>
    ''' Retry is on, which makes the send button take up finished jobs with errors. The deleted job
    ''' must still not be sent, and the job that was already sent must keep its row as it was.
    ''' </summary>
    <Fact>
    Public Sub Usun_konczy_czekajace_zadanie_a_wyslane_zostawia()
        Od_Nowa("Czy po błędzie próbować ponownie <Tak/Nie>", "Tak")
        Dim okno = Uruchom()
        Dokument_Handlowy(12, 320)
        ' The job has a real document and a template, so nothing but the deletion stands between
        ' it and sending.
        Dim czeka As Integer = Zadanie(1, 12, Szablon(1, "@@TrN_OdbEmail@@", "Faktura", "Treść"))
        Dim wyslane As Integer = Zadanie(1, 13, 1)
        ' The second job is marked as sent straight in the table, as a finished and correct job
        ' with its result.
        Wykonaj("update jk_opt_email set jk_opt_email_zakonczony = 1, jk_opt_email_poprawnie = 1, jk_opt_email_rezultat = 'Wysłano.' where jk_opt_email_id = @p0", wyslane)
        okno.RadioButton_ObaTypy.Checked = True
        For Each id As Integer In {wyslane, czeka}
            ' The column index is the delete-button column. The row index is looked up by ID on
            ' each pass, so the click lands on the right job whatever order the grid shows.
            Zdarzenie(okno.DGV_Elem, "OnCellClick", New DataGridViewCellEventArgs(okno.DGV_Usun_Zadanie.Index, Array.IndexOf(ID_w_siatce(okno), id)))
        Next
        ' The grid's check boxes: both rows finished, only the sent one correct.
        Dim pola = Function(w As DataGridViewRow) {w.Cells("DGV_JK_OPT_Email_Zakonczony").FormattedValue, w.Cells("DGV_JK_OPT_Email_Poprawnie").FormattedValue}
        ' The FormattedValue of a check-box cell is a Boolean, so each row is compared as
        ' {finished, correct}.
        Assert.Equal({True, True}, pola(okno.DGV_Elem.Rows(Array.IndexOf(ID_w_siatce(okno), wyslane))))
        Assert.Equal({True, False}, pola(okno.DGV_Elem.Rows(Array.IndexOf(ID_w_siatce(okno), czeka))))
        ' With retry on, a deleted job is not sent.
        okno.Button_WyslijTeraz.PerformClick()
        Zamknij(okno)

        ' No message reached the SMTP listener, so the button sent neither job.
        Assert.Empty(Maile())
        ' After the window is closed, the deleted job's row is read from the database: finished,
        ' not correct, with the deletion text as its result and an end time set.
        Dim usuniete As DataRow = Wiersz("select * from jk_opt_email where jk_opt_email_id = @p0", czeka)
        Assert.Equal({True, False}, {usuniete("jk_opt_email_zakonczony"), usuniete("jk_opt_email_poprawnie")})
        Assert.Equal("zadanie usunięte", usuniete("jk_opt_email_rezultat"))
        Assert.NotEqual(DBNull.Value, usuniete("jk_opt_email_koniec"))
        ' The sent job keeps its result, and its boolean column cast to text reads "true", in
        ' PostgreSQL's form.
        Assert.Equal({"Wysłano.", "true"}, {Rezultat(wyslane), Wykonaj("select jk_opt_email_poprawnie::text from jk_opt_email where jk_opt_email_id = @p0", wyslane)})
    End Sub

    ''' <summary>
    ''' Form3 is modal, so the Odpowiadaj timer catches it while the double click's handler waits in
    ''' it. The answer keeps the form for the asserts and presses resend while the form is still
    ''' shown.
    ''' </summary>
    <Fact>
    Public Sub Podwojne_klikniecie_pokazuje_zadanie_a_Wyslij_ponownie_dodaje_nowe()
        Od_Nowa()
        Dim okno = Uruchom()
        Dim id As Integer = Zadanie(2, 31, 4)
        ' The job stays unfinished with an error result. The preview is expected to show it as
        ' "nie wysłano" in the end field, with the error text in the result field.
        Wykonaj("update jk_opt_email set jk_opt_email_temat = 'Zlecenie', jk_opt_email_adresat = 'serwis@firma.pl', jk_opt_email_rezultat = 'Błąd! x' where jk_opt_email_id = @p0", id)
        okno.Button_Odswiez.PerformClick()
        Dim podglad As JK_OPT_Email.Form3 = Nothing
        Using Odpowiadaj(Function(f)
                             If TypeOf f IsNot JK_OPT_Email.Form3 Then Return False
                             podglad = f
                             podglad.Button_WyslijPonownie.PerformClick()
                             Return True
                         End Function)
            Zdarzenie(okno.DGV_Elem, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        End Using
        Zamknij(okno)

        Assert.Equal({"Zlecenie", "serwis@firma.pl", "nie wysłano", "Błąd! x", "2", "31", "4"},
                     {podglad.TextBox_Temat.Text, podglad.TextBox_Do.Text, podglad.TextBox_Koniec.Text, podglad.TextBox_Wynik.Text, podglad.TextBox_Typ.Text, podglad.TextBox_IDDok.Text, podglad.TextBox_IDSzabl.Text})
        ' The start time is formatted to whole seconds, the form in which the preview shows it.
        Assert.Equal(Format(CDate(Wykonaj("select jk_opt_email_start from jk_opt_email where jk_opt_email_id = @p0", id)), "yyyy-MM-dd HH:mm:ss"), podglad.TextBox_Start.Text)
        Assert.False(podglad.CheckBox_Zakonczone.Checked)
        ' Resend adds a new unfinished job with the same type, document and template. As the only
        ' other row, it takes the next ID, id + 1.
        Assert.Equal(id + 1, Wykonaj("select jk_opt_email_id from jk_opt_email where jk_opt_email_typdokumentu = 2 and jk_opt_email_iddokumentu = 31 and jk_opt_email_szablonyid = 4 and jk_opt_email_zakonczony = 0 and jk_opt_email_id <> @p0", id))
    End Sub

    ''' <summary>
    ''' With "Czy automat" stored as "1", the window starts with the check box on, and a 1-second
    ''' interval lets the timer find the erroneous job well within Czekaj's 10 seconds. The licence
    ''' reports DEMO, so the result carries the DEMO prefix. Unchecking the box is expected to store
    ''' "0" for the next start.
    ''' </summary>
    <Fact>
    Public Sub Automat_pamieta_stan_wysyla_co_zadany_czas_i_ponawia_bledne()
        Od_Nowa("Czy automat", "1", "Co ile sekund sprawdzać zadania", "1", "Czy po błędzie próbować ponownie <Tak/Nie>", "Tak")
        Dim okno = Uruchom()
        Assert.True(okno.CheckBox_Automat.Checked)
        Dokument_Handlowy(12, 320)
        Dim id As Integer = Zadanie(1, 12, Szablon(1, "@@TrN_OdbEmail@@", "Faktura", "Treść"))
        ' The job is made finished with an error, the case that a retry setting of "Tak" sends
        ' again.
        Wykonaj("update jk_opt_email set jk_opt_email_zakonczony = 1, jk_opt_email_rezultat = 'Błąd! x' where jk_opt_email_id = @p0", id)
        ' Czekaj pumps this thread's messages, which is what lets the window's timer tick.
        Czekaj(Function() Maile().Count > 0)
        okno.CheckBox_Automat.Checked = False
        Zamknij(okno)

        Assert.Equal("Wersja DEMO!!! Wysłano.", Rezultat(id))
        Assert.Equal("0", Rejestr_Odczytaj("Czy automat"))
    End Sub

    ''' <summary>
    ''' Answering "Ukryj" to the closing question hides the window without disposing it. A left
    ''' double click on the tray icon shows it again in the normal state. Minimizing hides it only
    ''' once the window manager has processed the change, hence Czekaj.
    ''' </summary>
    <Fact>
    Public Sub Ukryj_i_minimalizacja_chowaja_do_zasobnika_a_podwojne_klikniecie_przywraca()
        Od_Nowa()
        Dim okno = Uruchom()
        Using Odpowiadaj(Function(f) Kliknij(f, "Ukryj"))
            okno.Close()
        End Using
        Assert.False(okno.Visible)
        Assert.False(okno.IsDisposed)
        ' The NotifyIcon's OnMouseDoubleClick is raised with the left button and a click count of
        ' 2, as a real double click would be.
        Zdarzenie(okno.NotifyIcon1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(okno.Visible)
        Assert.Equal(FormWindowState.Normal, okno.WindowState)
        okno.WindowState = FormWindowState.Minimized
        Czekaj(Function() Not okno.Visible)
        Assert.False(okno.Visible)
        Zamknij(okno)
    End Sub

    ' "Zakończ" ends the whole process, so the program runs in a runner of its own here.
    <Fact>
    Public Sub Zakoncz_konczy_program()
        ' In the child run the variable is set, so this branch opens the window and answers
        ' "Zakończ". Reaching Assert.Fail would mean the process outlived the click.
        If Environment.GetEnvironmentVariable("JK_OPT_EMAIL_ZAKONCZ") = "1" Then
            Dim okno = Uruchom()
            Using Odpowiadaj(Function(f) Kliknij(f, "Zakończ"))
                okno.Close()
            End Using
            Assert.Fail("Zakończ did not end the program")
        End If
        Od_Nowa()
        ' The parent runs this same test again in a second mono process, with xunit.console
        ' limited to this one method and without shadow copying.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "xunit.console.exe") & """ """ & GetType(EkranyTesty).Assembly.Location & """ -noshadow -method JKOPTEmail.Tests.EkranyTesty.Zakoncz_konczy_program") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("JK_OPT_EMAIL_ZAKONCZ") = "1"
        Using program As Process = Process.Start(start)
            ' The output is read to its end before WaitForExit, so a full output pipe cannot hold
            ' the child up. The 60 seconds bound the wait.
            Dim wyjscie As String = program.StandardOutput.ReadToEnd()
            Assert.True(program.WaitForExit(60000))
            ' Exit code 0, with "Starting:" printed but no "TEST EXECUTION SUMMARY", means the
            ' runner started the test and the process ended before the runner could write its
            ' summary.
            Assert.Equal(0, program.ExitCode)
            Assert.Contains("Starting:", wyjscie)
            Assert.DoesNotContain("TEST EXECUTION SUMMARY", wyjscie)
        End Using
    End Sub

    ''' <summary>
    ''' The settings window is recognised as the modal form that holds a DataGridView. Its rows list
    ''' the library settings and the program's own parameters, so one OK saves both a library value
    ''' and the check interval. The next Uruchom reads them back: the address into
    ''' GenerujDokumenty._SMTP_eMail, and 7 seconds as a 7000 ms timer interval.
    ''' </summary>
    <Fact>
    Public Sub Okno_ustawien_zapisuje_co_czyta_nastepny_start_a_autostart_sie_przelacza()
        Od_Nowa()
        Dim okno = Uruchom()
        Using Odpowiadaj(Function(f)
                             Dim siatka As DataGridView = f.Controls.OfType(Of DataGridView).FirstOrDefault
                             If siatka Is Nothing Then Return False
                             For Each w As DataGridViewRow In siatka.Rows
                                 If w.Cells(0).Value = "SMTP_eMail" Then w.Cells(1).Value = "nowy@localhost"
                                 If w.Cells(0).Value = "Co ile sekund sprawdzać zadania" Then w.Cells(1).Value = "7"
                             Next
                             Return Kliknij(f, "OK")
                         End Function)
            okno.TSMI_UstawieniaSMTP.PerformClick()
        End Using
        Zamknij(okno)
        okno = Uruchom()
        Assert.Equal("nowy@localhost", JK_OPT_Email.GenerujDokumenty._SMTP_eMail)
        Assert.Equal(7000, okno.Timer_Wykonaj.Interval)

        ' The Run entry is found by its value, the quoted executable path that
        ' TSMI_AutoStart_Click writes, not by its name. The check mark is expected to match the
        ' entry from the start.
        Dim wpis = Function()
                       Dim run As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
                       Return run IsNot Nothing AndAlso run.GetValueNames().Any(Function(n) run.GetValue(n) = """" & Application.ExecutablePath & """")
                   End Function
        Dim byl As Boolean = wpis()
        Assert.Equal(byl, okno.TSMI_AutoStart.Checked)
        ' Two clicks switch the entry over and back, leaving autostart as the test found it.
        For Each ma_byc As Boolean In {Not byl, byl}
            okno.TSMI_AutoStart.PerformClick()
            Assert.Equal(ma_byc, okno.TSMI_AutoStart.Checked)
            Assert.Equal(ma_byc, wpis())
        Next
        Zamknij(okno)
    End Sub
End Class
