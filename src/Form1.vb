' Main window of a mail-sending service that works through the queue table JK_OPT_Email. The
' constructor registers default settings, sets up the database connection and creates the table
' from sql.txt; Load then reads the settings, the SMTP state and the timer intervals and fills the
' grid for the first time. Timer_Wykonaj sends pending rows through WyslijTeraz while automatic
' mode is checked, and Timer_Odswiez reloads the grid. Handlers that rebind the grid or open a
' modal dialog turn both timers off and back on, so no tick runs in the middle of that work.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_LOG
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.JK_Module1
Imports JK_OPT_Email.GenerujDokumenty

Public Class Form1
    Inherits JK_Bibliotekax_4.Form_Pusta
    ''' <summary>
    ''' Stays True until Load has read its settings; the radio-button handlers check it so that
    ''' setting up the controls does not start a query early.
    ''' </summary>
    Dim _load As Boolean = True
    ''' <summary>
    ''' Set in Load from the settings; WyslijTeraz uses it to also pick up rows that finished
    ''' without success.
    ''' </summary>
    Public Probowac_Ponownie As Boolean = False

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A Cancel answer (the "Ukryj" button) cancels the close and only hides the window, so the
        ' timers keep running behind the tray icon. Any other answer removes the tray icon, closes
        ' the log file and ends the process.
        If JK_Komunikat(, _Ikona.Pytanie, "", "||Chcesz zakończyć pracę programu|czy tylko ukryć program (koło zegarka)?", "Zakończ", _Button_Ikona.Brak, "Ukryj", , True) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
            Me.Hide()
        Else
            NotifyIcon1.Dispose()
            Module_LOG.LOG_Zamknij_Plik()
            End
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SS_Gorny.Visible = True
        SS_Dolny.Visible = True
        Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & CStr(12345), True), True), False)
        Me.Text = "SOLLAZO OPT Email [ver. " & _Licencja_Wersja & " " & My.Application.Info.Version.ToString & "]"
        Me.Refresh()
        _load = False
        ' The setting is in seconds, so the default "10" gives 10000 ms, and the grid refresh then
        ' runs every 20000 ms. A value that is not a number makes CInt throw here.
        Timer_Wykonaj.Interval = CInt(Rejestr_Odczytaj("Co ile sekund sprawdzać zadania").ToString) * 1000
        Timer_Odswiez.Interval = Timer_Wykonaj.Interval * 2
        ' The ToUpper comparison ignores case; any value other than "tak" turns retry off.
        Probowac_Ponownie = Rejestr_Odczytaj("Czy po błędzie próbować ponownie <Tak/Nie>").ToString.ToUpper = "TAK"
        ' Writes "0" when the key is missing, so the first run starts in manual mode and the read
        ' below finds a value.
        If Not Rejestr_Czy_jest("Czy automat") Then Rejestr_Zapisz("Czy automat", "0")
        CheckBox_Automat.Checked = Rejestr_Odczytaj("Czy automat").ToString.ToUpper = "1"
        ' SMTP counts as usable only when the key exists and is not True. Otherwise Czy_SMTP stays
        ' False and WyslijTeraz returns at once, so nothing is sent. _SMTP_eMail is read only in
        ' the enabled case.
        If Not Rejestr_Czy_jest("SMTP_Wylaczone") Then
            JK_Komunikat(, _Ikona.Zastanawiajacy, , "||Aplikacja musi mieć skonfigurowane i włączone wysyłanie poczty za pomocą mechanizmu SMTP!|w innym przypadku poczta nie będzie wysyłana!")
            Czy_SMTP = False
        Else
            If Rejestr_Odczytaj("SMTP_Wylaczone") = True Then
                JK_Komunikat(, _Ikona.Zastanawiajacy, , "||Aplikacja musi mieć skonfigurowane i włączone wysyłanie poczty za pomocą mechanizmu SMTP!|w innym przypadku poczta nie będzie wysyłana!")
                Czy_SMTP = False
            Else
                Czy_SMTP = True
                _SMTP_eMail = Rejestr_Odczytaj("SMTP_eMail").ToString.Trim
            End If
        End If
        If _Czy_Wersja_Demo Then
            JK_Komunikat(, _Ikona.Zastanawiajacy, , "||Wersja DEMO wysyła pocztę tylko na adres ustawiony w konfiguracji SMTP!||" + _SMTP_eMail)
        End If
        Dodatkowo_Wysylaj_Do = Rejestr_Odczytaj("Dodatkowo wysyłaj na adres DW").ToString.Trim
        ' The same JK_LastChar call with "\" is used on the application folder before "sql.txt" is
        ' appended to it.
        Sciezka_Do_Plikow_PDF = JK_LastChar(Rejestr_Odczytaj("Ścieżka do plików PDF").ToString.Trim(), "\")
        Wysylaj_Komunikaty_O_Bledach_Do = Rejestr_Odczytaj("Wysyłaj komunikaty o błędach do:").ToString.Trim

        ' The three ZIP settings are read once here; a later change in configuration takes effect
        ' only after a restart.
        Kompresowac = Rejestr_Odczytaj("Czy kompresować dokumenty do ZIP <Tak/Nie>").ToString.Trim.ToUpper() = "TAK"
        HasloKompresjiSQL = Rejestr_Odczytaj("Hasło dla ZIPa - zapytanie SQL")
        KasujPoKompresji = Rejestr_Odczytaj("Skasuj plik źródłowy po kompresji <Tak/Nie>").ToString.Trim.ToUpper() = "TAK"
        ' First fill of the grid. Button_Odswiez_Click already turns the timers back on; the two
        ' lines below turn them on again.
        Button_Odswiez_Click(sender, e)
        Timer_Wykonaj.Enabled = True
        Timer_Odswiez.Enabled = True
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Each entry is a {setting name, default value} pair. Every name matches a key that Load
        ' reads. The ZIP password default is a quoted SQL literal because that setting holds a
        ' query.
        DGV_Par_Dodatkowe = New ArrayList
        DGV_Par_Dodatkowe.Add(New String() {"Co ile sekund sprawdzać zadania", "10"})
        DGV_Par_Dodatkowe.Add(New String() {"Czy po błędzie próbować ponownie <Tak/Nie>", "Tak"})
        DGV_Par_Dodatkowe.Add(New String() {"Ścieżka do plików PDF", "E:\Wydruki_PDF"})
        DGV_Par_Dodatkowe.Add(New String() {"Dodatkowo wysyłaj na adres DW", ""})
        DGV_Par_Dodatkowe.Add(New String() {"Wysyłaj komunikaty o błędach do:", ""})
        DGV_Par_Dodatkowe.Add(New String() {"Czy kompresować dokumenty do ZIP <Tak/Nie>", "Nie"})
        DGV_Par_Dodatkowe.Add(New String() {"Hasło dla ZIPa - zapytanie SQL", "'JK_OPTEmail'"})
        DGV_Par_Dodatkowe.Add(New String() {"Skasuj plik źródłowy po kompresji <Tak/Nie>", "Nie"})
        TSMI_UstawieniaSMTP.Visible = True
        TSMI_AutoStart.Visible = True
        Module_JK_Tabele._Wspolpraca_Z_Optima = True
        Module_JK_Tabele._Sprawdzac_Wersje = False
        JK_Module1._Bledy_Do_Komunikatu = False
        JK_Module1._Bledy_Do_Statusu = True
        ' The connection must exist before sprawdz_tabele runs SQL.
        Ustal_Connection(Me, "KB;KP", True)
        sprawdz_tabele()
        sprawdz_trigger()
        ' Tag serves as a success flag here; when it is False the process ends before the window
        ' is ever shown.
        If Me.Tag = False Then
            End
        End If
        ' Adds a configuration button to the lower status strip that runs JK_Konfiguracja.
        SS_Dolny.Items.Add("", My.Resources.Resources.KONFIGURACJA_16x16, AddressOf JK_Konfiguracja)
    End Sub

    Private Sub CheckBox_Automat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Automat.CheckedChanged
        ' Saved at once, so the next start restores the same mode.
        Rejestr_Zapisz("Czy automat", IIf(CheckBox_Automat.Checked, "1", "0"))
    End Sub

    ''' <summary>
    ''' Chooses the filter from the radio buttons: "to send" gives unfinished rows, "sent" gives
    ''' finished rows limited to the 100 highest IDs (top with ID DESC), and the third option has no
    ''' where clause, so it shows all rows. The timers are paused while the grid is rebound.
    ''' </summary>
    Private Sub Button_Odswiez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Odswiez.Click
        Timer_Wykonaj.Enabled = False
        Timer_Odswiez.Enabled = False
        Dim where As String = ""
        Dim column As String = " * "
        If RadioButton_DoWyslania.Checked Then
            where = " JK_OPT_Email_Zakonczony = 0 "
        End If
        If RadioButton_Wyslane.Checked Then
            where = " JK_OPT_Email_Zakonczony = 1 "
            column = " top (100) * "
        End If
        DGV_Elem.Visible = False
        ' Only the columns defined in the designer are shown; the DGV_* column names are what the
        ' handlers below read.
        DGV_Elem.AutoGenerateColumns = False
        DGV_Elem.DataSource = Tabela_Select(column, " JK_OPT_Email  ", where, "JK_OPT_Email_ID DESC")
        DGV_Elem.Visible = True
        DGV_Elem.Refresh()
        Me.Refresh()
        Timer_Wykonaj.Enabled = True
        Timer_Odswiez.Enabled = True
    End Sub

    Private Sub RadioButton_DoWyslania_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_DoWyslania.CheckedChanged
        If _load Then Exit Sub
        ' CheckedChanged also fires on the button that loses its check, so only the newly checked
        ' button refreshes; without this each switch would run the query twice.
        If RadioButton_DoWyslania.Checked Then
            Button_Odswiez_Click(sender, e)
        End If
    End Sub

    Private Sub RadioButton_Wyslane_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Wyslane.CheckedChanged
        If _load Then Exit Sub
        If RadioButton_Wyslane.Checked Then
            Button_Odswiez_Click(sender, e)
        End If
    End Sub

    Private Sub RadioButton_ObaTypy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_ObaTypy.CheckedChanged
        If _load Then Exit Sub
        If RadioButton_ObaTypy.Checked Then
            Button_Odswiez_Click(sender, e)
        End If
    End Sub

    Private Sub DGV_Elem_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Elem.CellClick
        ' A click on the header row gives -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        If DGV_Elem.Columns(e.ColumnIndex).Name = "DGV_Usun_Zadanie" Then
            ' Only unfinished rows can be deleted. The row is marked finished and not correct,
            ' with the result "zadanie usunięte", and WyslijTeraz skips rows that carry exactly
            ' that text.
            If DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Zakonczony").Value = 0 Then
                Tabela_WykonajPolecenie("update JK_OPT_Email set " & _
                    "JK_OPT_Email_Koniec = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' " & _
                    ", JK_OPT_Email_Rezultat = N'" & "zadanie usunięte" & "'" & _
                    ", JK_OPT_Email_Zakonczony = 1 " & _
                    ", JK_OPT_Email_Poprawnie = 0" & _
                    " where JK_OPT_Email_ID = " & _
                    DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_ID").Value)
                Button_Odswiez_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub Timer_Wykonaj_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Wykonaj.Tick
        ' In manual mode the timer keeps ticking but does nothing.
        If Not CheckBox_Automat.Checked Then Exit Sub
        WyslijTeraz()
    End Sub

    Private Sub DGV_Elem_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Elem.CellDoubleClick
        If e.RowIndex >= 0 Then
            Timer_Wykonaj.Enabled = False
            Timer_Odswiez.Enabled = False
            Dim okno As Form3 = New Form3
            okno.WebBrowser1.DocumentText = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Wiadomosc").Value
            okno.TextBox_Temat.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Temat").Value
            okno.TextBox_Do.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Adresat").Value
            okno.CheckBox_Zakonczone.Checked = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Zakonczony").Value
            okno.CheckBox_Poprawne.Checked = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Poprawnie").Value
            okno.TextBox_Start.Text = Format(CDate(DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Start").Value), "yyyy-MM-dd HH:mm:ss")
            ' A DBNull end time becomes "" through ToString, so rows that were never sent show
            ' "nie wysłano" instead of failing in CDate.
            If DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Koniec").Value.ToString.Trim <> "" Then
                okno.TextBox_Koniec.Text = Format(CDate(DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Koniec").Value), "yyyy-MM-dd HH:mm:ss")
            Else
                okno.TextBox_Koniec.Text = "nie wysłano"
            End If
            okno.TextBox_Wynik.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_Rezultat").Value
            okno.TextBox_Typ.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_TypDokumentu").Value
            okno.TextBox_IDDok.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_IdDokumentu").Value
            okno.TextBox_IDSzabl.Text = DGV_Elem.Rows(e.RowIndex).Cells("DGV_JK_OPT_Email_SzablonyID").Value
            If okno.ShowDialog(Me) = System.Windows.Forms.DialogResult.Retry Then
                Dim typ, idDok, idSzabl As Long
                ' A retry needs all three IDs to parse as Long. It then inserts a new queue row,
                ' e.g. "3,1502,7" for type 3, document 1502 and template 7. Every other column
                ' takes its table default, and the original row stays as it was.
                If Long.TryParse(okno.TextBox_Typ.Text, typ) AndAlso Long.TryParse(okno.TextBox_IDDok.Text, idDok) AndAlso Long.TryParse(okno.TextBox_IDSzabl.Text, idSzabl) Then
                    Dim tekst As String = typ & "," & idDok & "," & idSzabl
                    Tabela_WykonajPolecenie("insert into JK_OPT_Email (JK_OPT_Email_TypDokumentu, JK_OPT_Email_IdDokumentu, JK_OPT_Email_SzablonyID) VALUES (" & tekst & ")")
                    Button_Odswiez_Click(sender, e)
                End If
            End If
            okno.Dispose()
            Timer_Wykonaj.Enabled = True
            Timer_Odswiez.Enabled = True
        End If
    End Sub

    Private Sub Timer_Odswiez_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Odswiez.Tick
        ' Refresh is skipped while minimized; in that state SizeChanged has already hidden the
        ' window.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        If CheckBox_Automat.Checked = False Then Exit Sub
        Button_Odswiez_Click(sender, e)
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Minimizing hides the window from the taskbar, leaving only the tray icon.
        If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
    End Sub

    ''' <summary>
    ''' Wraps the script from sql.txt in IF NOT EXISTS … begin/end, so it runs only when
    ''' dbo.JK_OPT_Email is missing. A missing sql.txt makes the StreamReader constructor throw.
    ''' </summary>
    Private Sub sprawdz_tabele()
        Dim zapTXT As String
        Dim reader As StreamReader = New StreamReader(JK_LastChar(My.Application.Info.DirectoryPath, "\") & "sql.txt")
        Dim sret As String = ""
        sret = reader.ReadToEnd
        reader.Close()
        zapTXT = ""
        zapTXT = zapTXT + "IF not EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[JK_OPT_Email]') AND type in (N'U'))" & vbNewLine
        zapTXT = zapTXT + "begin" & vbNewLine
        zapTXT = zapTXT + sret & vbNewLine
        zapTXT = zapTXT + "end" & vbNewLine
        Tabela_WykonajPolecenie(zapTXT)
    End Sub

    Private Sub sprawdz_trigger()
        Dim reader As StreamReader = New StreamReader(JK_LastChar(My.Application.Info.DirectoryPath, "\") & "sql.txt")
        reader.Close()
    End Sub

    Private Sub JK_Konfiguracja()
        ' Unchecking also saves "0" through CheckedChanged, so no sending starts during
        ' configuration, and automatic mode stays off after the dialog closes.
        CheckBox_Automat.Checked = False
        Dim okno As Form20 = New Form20
        okno.ShowDialog()
        okno.Dispose()
    End Sub

    Private Sub WyslijTeraz()
        If Czy_SMTP = False Then Exit Sub
        ' Stopping the send timer and disabling the form keeps ticks and clicks from starting a
        ' second pass during the loop.
        Timer_Wykonaj.Enabled = False
        Me.Enabled = False
        Dim dt As DataTable
        ' With retry on, this also picks up finished rows whose Poprawnie is 0, so failed jobs are
        ' sent again on every pass. Rows marked "zadanie usunięte" by the delete button also carry
        ' Poprawnie = 0; they are skipped below.
        dt = Tabela_Select("*", "JK_OPT_Email", "JK_OPT_Email_Zakonczony = 0 " & IIf(Probowac_Ponownie, " or JK_OPT_Email_Poprawnie = 0", ""), "")
        For Each row As DataRow In dt.Rows
            ' Every selected row goes to WyslijPoczte except rows deleted from the grid.
            If row("JK_OPT_Email_Rezultat").ToString <> "zadanie usunięte" Then WyslijPoczte(row)
        Next
        ' The form is enabled again before PerformClick, because PerformClick does nothing on a
        ' button that cannot be selected. The refresh it triggers turns both timers back on.
        Me.Enabled = True
        Button_Odswiez.PerformClick()
        Timer_Wykonaj.Enabled = True
    End Sub

    Private Sub Button_WyslijTeraz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_WyslijTeraz.Click
        ' The manual button ignores the automatic-mode checkbox, but WyslijTeraz still requires
        ' SMTP to be enabled.
        WyslijTeraz()
    End Sub
End Class
