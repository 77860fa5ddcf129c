''' <summary>
''' Shows the main window with the SMTP_eMail setting at start@localhost. It checks that startup
''' warns that DEMO sends only to that address, puts DEMO in the title and leaves both queue tables
''' in place, and that a row inserted afterwards is listed once the refresh button is clicked.
''' </summary>
Public Class StartTesty
    <Fact>
    Public Sub Start_tworzy_tabele_i_pokazuje_kolejke_w_wersji_DEMO()
        Od_Nowa("SMTP_eMail", "start@localhost")
        Dim komunikaty As New List(Of String)
        Dim okno As JK_OPT_Email.Form1
        Using Odpowiadaj_OK(komunikaty)
            okno = New JK_OPT_Email.Form1
            okno.Show()
        End Using
        Try
            Assert.Contains(komunikaty, Function(k) k.Contains("Wersja DEMO wysyła pocztę tylko na adres ustawiony w konfiguracji SMTP!") AndAlso k.Contains("start@localhost"))
            Assert.Contains("DEMO", okno.Text)
            ' to_regclass yields the table name when the table exists and null otherwise, so this
            ' fails if showing the window did not create it.
            Assert.Equal("jk_opt_email", Wykonaj("select to_regclass('jk_opt_email')::text"))
            Assert.Equal("jk_opt_email_szablony", Wykonaj("select to_regclass('jk_opt_email_szablony')::text"))
            Wykonaj("insert into jk_opt_email (jk_opt_email_typdokumentu, jk_opt_email_iddokumentu, jk_opt_email_szablonyid) values (1, 7, 3)")
            okno.Button_Odswiez.PerformClick()
            Assert.Equal(1, okno.DGV_Elem.Rows.Count)
            Assert.Equal(7, okno.DGV_Elem.Rows(0).Cells("DGV_JK_OPT_Email_IdDokumentu").Value)
        Finally
            Zamknij(okno)
        End Try
    End Sub
End Class
