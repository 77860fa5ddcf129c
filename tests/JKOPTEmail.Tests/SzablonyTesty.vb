' The template list (Form20) and the template editor (Form2).
Public Class SzablonyTesty
    ''' <summary>
    ''' The id is set before Show. The tests pass -1 for a new template and a stored id to reopen
    ''' one, and reopening by the id kept after a save brings back the saved printout list.
    ''' </summary>
    Private Shared Function Edytor(ByVal id As Integer) As JK_OPT_Email.Form2
        Dim okno As New JK_OPT_Email.Form2
        okno._ID_Szablonu = id
        okno.Show()
        Return okno
    End Function

    <Fact>
    Public Sub Ikona_konfiguracji_otwiera_liste_szablonow_z_ktorej_Dodaj_nowy_i_Edytuj_otwieraja_edytor()
        ' Starts with the automatic setting at 1, and the check after the Using expects
        ' CheckBox_Automat to be cleared once the configuration icon has been used.
        Od_Nowa("Czy automat", "1")
        Dim okno = Uruchom()
        ' Adds two main templates (parentid -1) of types 2 and 1 and one row with parentid 1. The
        ' list is expected to hold only the two main ones, each named with its type code, so
        ' 'Pozycje' must not appear.
        Wykonaj("insert into jk_opt_email_szablony (jk_opt_email_szablony_parentid, jk_opt_email_szablony_typdokumentu, jk_opt_email_szablony_nazwa) values (-1, 2, 'Serwis'), (-1, 1, 'Faktury'), (1, -1, 'Pozycje')")
        Dim pozycje As String() = Nothing, edytuj As New List(Of Boolean), edytory As New List(Of String), typy As String() = Nothing, wybrany As Integer
        ' Each form that opens is passed here. Editors are recorded as name|type with their type
        ' choices and then closed, and only the first list window is inspected. Any other form is
        ' left unhandled by returning False.
        Using Odpowiadaj(Function(f)
                             If TypeOf f Is JK_OPT_Email.Form2 Then
                                 Dim nowy As JK_OPT_Email.Form2 = f
                                 edytory.Add(nowy.TextBox_Nazwa.Text & "|" & nowy.ComboBox_Typ.Text)
                                 typy = nowy.ComboBox_Typ.Items.Cast(Of String).ToArray
                                 nowy.Close()
                                 Return True
                             End If
                             If TypeOf f IsNot JK_OPT_Email.Form20 OrElse pozycje IsNot Nothing Then Return False
                             Dim lista As JK_OPT_Email.Form20 = f
                             pozycje = lista.ListBox1.Items.Cast(Of Object).Select(Function(p) lista.ListBox1.GetItemText(p)).ToArray
                             ' Read before any change, so it is the selection the list opens with,
                             ' which is expected to be -1.
                             wybrany = lista.ListBox1.SelectedIndex
                             ' Selecting a row must enable Edytuj and clearing the selection must
                             ' disable it, recorded as {True, False}.
                             lista.ListBox1.SelectedIndex = 0
                             edytuj.Add(lista.Button_Edytuj.Enabled)
                             lista.ListBox1.SelectedIndex = -1
                             edytuj.Add(lista.Button_Edytuj.Enabled)
                             ' The editor opens after this answer, as a click of the user's own.
                             lista.BeginInvoke(Sub()
                                                   ' Dodaj nowy opens an empty editor, recorded as "|".
                                                   ' Index 1 is then '[SRV] Serwis', so Edytuj opens
                                                   ' that template with name Serwis and type Serwisowe.
                                                   lista.Button_DodajNowy.PerformClick()
                                                   lista.ListBox1.SelectedIndex = 1
                                                   lista.Button_Edytuj.PerformClick()
                                                   lista.Close()
                                               End Sub)
                             Return True
                         End Function)
            ' The configuration icon is found as the status strip's one item with an image, and
            ' Single throws if there is none or more than one.
            okno.SS_Dolny.Items.Cast(Of ToolStripItem).Single(Function(i) i.Image IsNot Nothing).PerformClick()
        End Using
        Assert.False(okno.CheckBox_Automat.Checked)
        Zamknij(okno)

        Assert.Equal({"[HA] Faktury", "[SRV] Serwis"}, pozycje)
        Assert.Equal(-1, wybrany)
        Assert.Equal({True, False}, edytuj)
        Assert.Equal({"|", "Serwis|Serwisowe"}, edytory)
        ' typy keeps only the last editor's choices: two types in this order, so SelectedIndex 1
        ' means Serwisowe.
        Assert.Equal({"Handlowe", "Serwisowe"}, typy)
    End Sub

    <Fact>
    Public Sub Edytor_zapisuje_nowy_szablon_raz_potem_go_poprawia_i_pilnuje_nazwy()
        ' Showing and closing the main window creates the tables, as the start test checks, before
        ' rows are inserted into them.
        Od_Nowa()
        Zamknij(Uruchom())
        Wykonaj("insert into jk_opt_email_szablony (jk_opt_email_szablony_parentid, jk_opt_email_szablony_typdokumentu, jk_opt_email_szablony_nazwa) values (-1, 1, 'Zajęta')")
        Dim okno = Edytor(-1)
        Dim komunikaty As New List(Of String)
        Using Odpowiadaj_OK(komunikaty)
            ' Neither of the first two saves, with an empty name and then a taken one, adds a row.
            ' All the messages expected, two in total, are the duplicate-name one.
            okno.Button_Zapisz.PerformClick()
            okno.TextBox_Nazwa.Text = "Zajęta"
            okno.Button_Zapisz.PerformClick()
            Assert.Equal(1L, Wykonaj("select count(*) from jk_opt_email_szablony"))
            okno.TextBox_Nazwa.Text = "Zlecenia"
            ' Index 1 of the type combo is stored as typdokumentu 2, as the row read back shows.
            okno.ComboBox_Typ.SelectedIndex = 1
            okno.TextBox_DO.Text = "@@SrZ_OdbEmail@@"
            okno.TextBox_Temat.Text = "Zlecenie"
            ' The apostrophe and markup check that the body is stored exactly as typed.
            okno.TextBox_Wiadomosc.Text = "<b>O'Brien</b>"
            okno.Button_Zapisz.PerformClick()
            okno.TextBox_Temat.Text = "Zlecenie @@SrZ_NumerPelny@@"
            ' The second good save changes the subject of the same row: the count stays 2, and the
            ' row's id equals _ID_Szablonu, which the insert filled in.
            okno.Button_Zapisz.PerformClick()
        End Using
        okno.Close()

        Assert.Equal(2, komunikaty.Count)
        Assert.All(komunikaty, Sub(k) Assert.Contains("Taka nazwa już istnieje, uzyj innej!", k))
        Dim zapisany As DataRow = Wiersz("select * from jk_opt_email_szablony where jk_opt_email_szablony_nazwa = 'Zlecenia'")
        Assert.Equal(okno._ID_Szablonu, zapisany("jk_opt_email_szablony_id"))
        Assert.Equal({-1, 2}, {zapisany("jk_opt_email_szablony_parentid"), zapisany("jk_opt_email_szablony_typdokumentu")})
        Assert.Equal({"@@SrZ_OdbEmail@@", "Zlecenie @@SrZ_NumerPelny@@", "<b>O'Brien</b>"}, {zapisany("jk_opt_email_szablony_do"), zapisany("jk_opt_email_szablony_temat"), zapisany("jk_opt_email_szablony_wiadomosc")})
        Assert.Equal(2L, Wykonaj("select count(*) from jk_opt_email_szablony"))
    End Sub

    <Fact>
    Public Sub Tryb_zalezny_dodaje_i_poprawia_szablony_zalezne_a_powrot_wczytuje_glowny()
        Od_Nowa()
        Zamknij(Uruchom())
        Dim glowny As Integer = Szablon(1, "@@TrN_OdbEmail@@", "Faktura", "<ul>@@ZALEZNY@@</ul>")
        Dim okno = Edytor(glowny)
        ' Switching to child mode lists the template's children in ComboBox2, which is empty for a
        ' fresh main template.
        okno.RadioButton_SzablonPodrzedny.Checked = True
        Assert.Equal(0, okno.ComboBox2.Items.Count)
        okno.TextBox_Nazwa_Zalezny.Text = "Pozycje"
        okno.TextBox_ZapytanieSQL.Text = "select 1 as ""n"""
        okno.TextBox_Wiadomosc.Text = "<li>@@n@@</li>"
        ' Saves a child whose parentid is the open main template, and the combo then shows it as
        ' [id] name.
        okno.Button_Zapisz_Zalezny.PerformClick()
        Dim zalezny As Integer = Wykonaj("select jk_opt_email_szablony_id from jk_opt_email_szablony where jk_opt_email_szablony_parentid = @p0", glowny)
        Assert.Equal("[" & zalezny & "] Pozycje", okno.ComboBox2.Text)
        okno.TextBox_Wiadomosc.Text = "<li>@@n@@!</li>"
        ' The row read back carries the same id as the first child save together with this newer
        ' text.
        okno.Button_Zapisz_Zalezny.PerformClick()
        ' Going back to main mode reloads the main template into the shared message box, replacing
        ' the child's text typed there.
        okno.RadioButton_SzablonNadrzedny.Checked = True
        Dim tekst As String = okno.TextBox_Wiadomosc.Text
        okno.Close()

        Dim zapisany As DataRow = Wiersz("select * from jk_opt_email_szablony where jk_opt_email_szablony_parentid = @p0", glowny)
        ' Children are stored with typdokumentu -1.
        Assert.Equal({zalezny, -1}, {zapisany("jk_opt_email_szablony_id"), zapisany("jk_opt_email_szablony_typdokumentu")})
        Assert.Equal({"Pozycje", "select 1 as ""n""", "<li>@@n@@!</li>"}, {zapisany("jk_opt_email_szablony_nazwa"), zapisany("jk_opt_email_szablony_zapytaniesql"), zapisany("jk_opt_email_szablony_wiadomosc")})
        Assert.Equal("<ul>@@ZALEZNY@@</ul>", tekst)
    End Sub

    ' The printout list's controls are hidden and disabled in the designer; their handlers run as
    ' the buttons' clicks raise them.
    <Fact>
    Public Sub Lista_wydrukow_odrzuca_zero_i_powtorki_usuwa_zaznaczony_i_zapisuje_sie_z_szablonem()
        Od_Nowa()
        Zamknij(Uruchom())
        Dim okno = Edytor(-1)
        Dim komunikaty As New List(Of String)
        Using Odpowiadaj_OK(komunikaty)
            ' Sets the id and the flag first, because the add handler's result follows these
            ' controls.
            Dim dodaj = Sub(id As Integer, standardowy As Boolean)
                            okno.NumericUpDown_ID_Wydruku.Value = id
                            okno.CheckBox_Wydruk_Standardowy.Checked = standardowy
                            Zdarzenie(okno.Button_Dodaj_Wydruk, "OnClick", EventArgs.Empty)
                        End Sub
            ' 0 is refused with the ID message and the first 5 as standard is added. The repeat is
            ' refused as a duplicate, and 5 as the user's is added because the pair differs in its
            ' flag.
            dodaj(0, True)
            dodaj(5, True)
            dodaj(5, True)
            dodaj(5, False)
        End Using
        Assert.Equal({"[Standardowy] 5", "[Użytkownika] 5"}, okno.ListBox1.Items.Cast(Of String))
        Assert.Equal(2, komunikaty.Count)
        Assert.Contains("Musisz podać ID wydruku!", komunikaty(0))
        Assert.Contains("Taki wydruj już jest dodany!", komunikaty(1))
        okno.TextBox_Nazwa.Text = "Wydruki"
        okno.TextBox_Wiadomosc.Text = "<b style=""color:#f00"">Faktura</b>"
        ' This first save inserts the template together with both printouts.
        okno.Button_Zapisz.PerformClick()
        ' Selecting an entry loads its id and flag back into the controls: 5 and standard.
        okno.ListBox1.SelectedIndex = 0
        Assert.Equal({5D, 1D}, {okno.NumericUpDown_ID_Wydruku.Value, If(okno.CheckBox_Wydruk_Standardowy.Checked, 1D, 0D)})
        Zdarzenie(okno.Button_Usun_Wydruk, "OnClick", EventArgs.Empty)
        Assert.Equal({"[Użytkownika] 5"}, okno.ListBox1.Items.Cast(Of String))
        ' Closed without saving, so the removal is not stored.
        okno.Close()

        ' Saved with the template: the insert above, then an update.
        Dim zapisane = Function() As String()
                           Dim ponownie = Edytor(okno._ID_Szablonu)
                           Dim wydruki As String() = ponownie.ListBox1.Items.Cast(Of String).ToArray
                           ponownie.Close()
                           Return wydruki
                       End Function
        ' Both entries are still stored, because the removal came after the save and the editor
        ' was closed without another one.
        Assert.Equal({"[Standardowy] 5", "[Użytkownika] 5"}, zapisane())
        okno = Edytor(okno._ID_Szablonu)
        ' Index 1 is '[Użytkownika] 5'. Removing it and saving rewrites the stored list to the
        ' standard entry alone.
        okno.ListBox1.SelectedIndex = 1
        Zdarzenie(okno.Button_Usun_Wydruk, "OnClick", EventArgs.Empty)
        okno.Button_Zapisz.PerformClick()
        okno.Close()
        Assert.Equal({"[Standardowy] 5"}, zapisane())
    End Sub
End Class
