' Edits one e-mail template row in the table JK_OPT_Email_Szablony, together with its child
' templates (rows whose ParentID points at it) and a list of printout references. Load fills the
' controls from the row chosen by _ID_Szablonu, and the Save button inserts or updates that row.
' The two radio buttons switch between editing the parent and editing a child; a child is picked
' in ComboBox2, which loads its fields. Both save paths first reject a blank name or a name
' already used by another row. They also share one encoding: the printout list is stored as
' '#'-joined ListBox1 entries.
Imports JK_Bibliotekax_4
Public Class Form2
    ''' <summary>
    ''' Row ID of the edited template; -1 means not yet saved, and the first successful save
    ''' replaces it with the inserted ID so later saves update instead of inserting.
    ''' </summary>
    Public _ID_Szablonu As Integer = -1
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        SS_Gorny.Visible = True

        Dim DB As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID = " & _ID_Szablonu, "", False, Nothing)

        ComboBox_Typ.Items.Add("Handlowe")
        ComboBox_Typ.Items.Add("Serwisowe")

        ' A new template (_ID_Szablonu = -1) has no row yet, so it opens empty.
        If DB.Rows.Count = 0 Then Exit Sub
        TextBox_Nazwa.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Nazwa")

        ' The document type is stored 1-based against the two items added above, so a stored 2
        ' selects index 1, "Serwisowe"; the save paths write SelectedIndex + 1 back.
        ComboBox_Typ.SelectedIndex = DB.Rows(0).Item("JK_OPT_Email_Szablony_TypDokumentu") - 1

        TextBox_Temat.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Temat")
        TextBox_Wiadomosc.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
        TextBox_DO.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Do")
        WebBrowser1.DocumentText = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
        ' The stored list ends with a '#' (see Button_Zapisz_Click), so "[Standardowy]
        ' 5#[Użytkownika] 12#" splits into two items and RemoveEmptyEntries drops the empty tail.
        ListBox1.Items.AddRange(DB.Rows(0).Item("JK_OPT_Email_Szablony_Wydruki").ToString.Split(New Char() {"#"c}, StringSplitOptions.RemoveEmptyEntries))

    End Sub

    Private Sub Button_Zamknij_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Zapisz.Click

        Dim Wydruki As String = ""

        ' Every entry gets a trailing '#', e.g. two entries give "[Standardowy] 5#[Użytkownika]
        ' 12#", which Form2_Load splits back apart.
        For Each item In ListBox1.Items
            Wydruki += item.ToString & "#"
        Next

        If (_ID_Szablonu = -1) Then

            ' The name must be unique across the whole table, children included; a blank name is
            ' rejected with the same message.
            Dim DB As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_Nazwa = N'" & TextBox_Nazwa.Text.Replace("'", "''") & "'", "", False, Nothing)

            If DB.Rows.Count > 0 Or TextBox_Nazwa.Text.Trim = "" Then

                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", "||Taka nazwa już istnieje, uzyj innej!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)

                Exit Sub

            Else

                Dim parent As String = ""

                ' Values in column order: a new template is a parent (ParentID -1) with an empty
                ' SQL query; each text is quoted by doubling single quotes.
                parent = "  N'" & TextBox_DO.Text.Trim.Replace("'", "''") & "',-1,N''," & (ComboBox_Typ.SelectedIndex + 1) & ",N'" & TextBox_Nazwa.Text.Trim.Replace("'", "''") & "',N'" & TextBox_Temat.Text.Replace("'", "''") & "',N'" & TextBox_Wiadomosc.Text.Trim.Replace("'", "''") & "',N'" & Wydruki.Replace("'", "''") & "'"
                Dim ID As Integer = Tabela_Insert("JK_OPT_Email_Szablony", " JK_OPT_Email_Szablony_Do, JK_OPT_Email_Szablony_ParentID, JK_OPT_Email_Szablony_ZapytanieSQL, JK_OPT_Email_Szablony_TypDokumentu, JK_OPT_Email_Szablony_Nazwa, JK_OPT_Email_Szablony_Temat, JK_OPT_Email_Szablony_Wiadomosc, JK_OPT_Email_Szablony_Wydruki", parent, "JK_OPT_Email_Szablony_ID", "JK_OPT_Email_Szablony_ID", False, Nothing)
                ' Keeping the returned ID turns the next click of Save into the update branch
                ' below.
                _ID_Szablonu = ID

            End If
        Else

            ' Excluding this row's own ID lets the template be saved again under its unchanged
            ' name.
            Dim DB2 As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID <> " & _ID_Szablonu & " and JK_OPT_Email_Szablony_Nazwa = N'" & TextBox_Nazwa.Text.Replace("'", "''") & "'", "", False, Nothing)

            If DB2.Rows.Count > 0 Or TextBox_Nazwa.Text.Trim = "" Then

                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", "||Taka nazwa już istnieje, uzyj innej!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)

                Exit Sub

            End If

            ' ParentID and the SQL query are not touched here, so an existing parent stays a
            ' parent.
            Tabela_WykonajPolecenie("Update JK_OPT_Email_Szablony " & _
" set " & _
"  JK_OPT_Email_Szablony_Do = N'" & TextBox_DO.Text.Trim.Replace("'", "''") & "', JK_OPT_Email_Szablony_TypDokumentu = " & (ComboBox_Typ.SelectedIndex + 1) & "," & _
" JK_OPT_Email_Szablony_Nazwa = N'" & TextBox_Nazwa.Text.Trim.Replace("'", "''") & "'," & _
" JK_OPT_Email_Szablony_Temat = N'" & TextBox_Temat.Text.Trim.Replace("'", "''") & "'," & _
" JK_OPT_Email_Szablony_Wydruki = N'" & Wydruki.Replace("'", "''") & "'," & _
" JK_OPT_Email_Szablony_Wiadomosc = N'" & TextBox_Wiadomosc.Text.Trim.Replace("'", "''") & "'  where JK_OPT_Email_Szablony_ID = " & _ID_Szablonu, False, Nothing)

        End If

    End Sub

    Private Sub RadioButton_SzablonNadrzedny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_SzablonNadrzedny.CheckedChanged

        ' Only the parent's fields stay editable; the child selection and child fields are
        ' cleared.
        If (RadioButton_SzablonNadrzedny.Checked) Then

            GroupBox2.Enabled = False
            GroupBox_pods.Enabled = True

            TextBox_Nazwa.Enabled = True

            ComboBox2.DataSource = Nothing

            TextBox_Nazwa_Zalezny.Text = ""
            TextBox_ZapytanieSQL.Text = ""

            ' A child selection may have overwritten TextBox_Wiadomosc, so a saved parent's
            ' message is reread from the database; an unsaved one (-1) has nothing to reload.
            If (_ID_Szablonu > -1) Then

                Dim DB As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID = " & _ID_Szablonu, "", False, Nothing)

                TextBox_Wiadomosc.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
                ' CreateControl makes sure the browser control exists before DocumentText is set,
                ' as the group holding it may not have been shown yet.
                WebBrowser1.CreateControl()
                WebBrowser1.DocumentText = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")

            End If

        End If

    End Sub

    Private Sub RadioButton_SzablonPodrzedny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_SzablonPodrzedny.CheckedChanged

        If (RadioButton_SzablonPodrzedny.Checked) Then

            GroupBox2.Enabled = True
            GroupBox_pods.Enabled = False
            TextBox_Nazwa.Enabled = False

            TextBox_Nazwa_Zalezny.Text = ""
            TextBox_ZapytanieSQL.Text = ""
            WebBrowser1.CreateControl()
            WebBrowser1.DocumentText = ""
            TextBox_Wiadomosc.Text = ""

            ' Lists the rows whose ParentID is this template, each shown as "[ID] Name", e.g. ID 7
            ' named "Faktura" becomes "[7] Faktura"; Button_Zapisz_Zalezny_Click later cuts the
            ' name back out after the "]".
            Dim DB As DataTable = Tabela_Select("*, '[' + cast(JK_OPT_Email_Szablony_ID as nvarchar) + '] ' + JK_OPT_Email_Szablony_Nazwa as nazwa", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = " & _ID_Szablonu, "", False, Nothing)

            ComboBox2.DisplayMember = "Nazwa"
            ComboBox2.ValueMember = "JK_OPT_Email_Szablony_ID"
            ' Binding the table can raise SelectedIndexChanged, which loads that child's fields
            ' into the text boxes.
            ComboBox2.DataSource = DB

            If (ComboBox2.Items.Count > 0) Then
                ComboBox2.SelectedIndex = 0
            End If


        End If

    End Sub

    Private Sub Button_Podglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Podglad.Click
        Try

            WebBrowser1.CreateControl()
            ' The message text is rendered as HTML, so edits can be previewed before saving.
            WebBrowser1.DocumentText = TextBox_Wiadomosc.Text

        Catch ex As Exception
            oo()
        End Try

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        If (ComboBox2.SelectedIndex > -1) Then
            ' SelectedValue is the child row's ID (ValueMember); its name, SQL query and message
            ' replace the current editor contents.
            Dim DB As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID = " & ComboBox2.SelectedValue, "", False, Nothing)

            TextBox_Nazwa_Zalezny.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Nazwa")
            TextBox_ZapytanieSQL.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_ZapytanieSQL")
            TextBox_Wiadomosc.Text = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")
            WebBrowser1.DocumentText = DB.Rows(0).Item("JK_OPT_Email_Szablony_Wiadomosc")

        End If

    End Sub

    Private Sub Button_Zapisz_Zalezny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Zapisz_Zalezny.Click

        ' Update or insert is chosen by comparing the name after the first "]" in the combo text
        ' with the name box, ignoring case: "[7] Faktura" against "faktura" updates row 7, while a
        ' changed name creates a new child. With no "]" InStr gives 0 and the whole text is
        ' compared.
        If (Mid(ComboBox2.Text.Trim, InStr(ComboBox2.Text.Trim, "]") + 1).Trim.ToUpper = TextBox_Nazwa_Zalezny.Text.Trim.ToUpper) Then

            ' The duplicate check skips the selected child itself, so saving it without renaming
            ' passes.
            Dim DB2 As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ID <> " & ComboBox2.SelectedValue & " and JK_OPT_Email_Szablony_Nazwa = '" & TextBox_Nazwa_Zalezny.Text.Replace("'", "''") & "'", "", False, Nothing)

            If DB2.Rows.Count > 0 Or TextBox_Nazwa_Zalezny.Text.Trim = "" Then

                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", "||Taka nazwa już istnieje, uzyj innej!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)
                Exit Sub

            End If

            Tabela_WykonajPolecenie("Update JK_OPT_Email_Szablony set JK_OPT_Email_Szablony_ZapytanieSQL = N'" & TextBox_ZapytanieSQL.Text.Trim.Replace("'", "''") & "',   JK_OPT_Email_Szablony_Nazwa = N'" & TextBox_Nazwa_Zalezny.Text.Trim.Replace("'", "''") & "',  JK_OPT_Email_Szablony_Wiadomosc =N'" & TextBox_Wiadomosc.Text.Trim.Replace("'", "''") & "' where JK_OPT_Email_Szablony_ID = " & ComboBox2.SelectedValue, False, Nothing)

            ' Rebinding the list resets the selection, so the edited child's ID is kept and
            ' reselected after the reload.
            Dim _ID_Zaleznego As Object = ComboBox2.SelectedValue
            Dim DB As DataTable = Tabela_Select("*, '[' + cast(JK_OPT_Email_Szablony_ID as nvarchar) + '] ' + JK_OPT_Email_Szablony_Nazwa as nazwa", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = " & _ID_Szablonu, "", False, Nothing)
            ComboBox2.DataSource = DB
            ComboBox2.SelectedValue = _ID_Zaleznego


        Else

            Dim DB2 As DataTable = Tabela_Select("*", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_Nazwa = '" & TextBox_Nazwa_Zalezny.Text.Replace("'", "''") & "'", "", False, Nothing)

            If DB2.Rows.Count > 0 Or TextBox_Nazwa_Zalezny.Text.Trim = "" Then

                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", "||Taka nazwa już istnieje, uzyj innej!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)
                Exit Sub

            End If

            ' The new child points at the current template as its parent, gets document type -1
            ' and an empty subject, and keeps the typed SQL query and message.
            Dim _ID_Parent As String = _ID_Szablonu & ",N'" & TextBox_ZapytanieSQL.Text.Trim.Replace("'", "''") & "',-1,N'" & TextBox_Nazwa_Zalezny.Text.Trim.Replace("'", "''") & "','',N'" & TextBox_Wiadomosc.Text.Trim.Replace("'", "''") & "'"
            Tabela_WykonajPolecenie("INSERT INTO JK_OPT_Email_Szablony ( JK_OPT_Email_Szablony_ParentID, JK_OPT_Email_Szablony_ZapytanieSQL, JK_OPT_Email_Szablony_TypDokumentu, JK_OPT_Email_Szablony_Nazwa, JK_OPT_Email_Szablony_Temat, JK_OPT_Email_Szablony_Wiadomosc) VALUES (" & _ID_Parent & ")", False, Nothing)
            Dim DB As DataTable = Tabela_Select("*, '[' + cast(JK_OPT_Email_Szablony_ID as nvarchar) + '] ' + JK_OPT_Email_Szablony_Nazwa as nazwa", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = " & _ID_Szablonu, "", False, Nothing)
            ComboBox2.DataSource = DB
            ' Selecting the last entry of the reloaded list raises SelectedIndexChanged, which
            ' loads that row back into the fields.
            ComboBox2.SelectedIndex = ComboBox2.Items.Count - 1

        End If

    End Sub

    Private Sub Button_Dodaj_Wydruk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dodaj_Wydruk.Click

        ' ID 0 is the control's cleared state (see ListBox1_SelectedIndexChanged), so it counts as
        ' no printout chosen.
        If (NumericUpDown_ID_Wydruku.Value = 0) Then
            JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Uwaga, "", "|Musisz podać ID wydruku!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)
        Else

            Dim TAK As Boolean = True
            For Each item In ListBox1.Items
                ' Entries are matched as whole strings like "[Standardowy] 5", so the same ID may
                ' appear once as standard and once as user-defined.
                If (item = "[" & IIf(CheckBox_Wydruk_Standardowy.Checked, "Standardowy", "Użytkownika") & "] " & NumericUpDown_ID_Wydruku.Value) Then
                    TAK = False
                    Exit For
                End If
            Next

            If TAK = False Then

                JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Uwaga, "", "|Taki wydruj już jest dodany!", "", JK_Funkcje_Graficzne._Button_Ikona.OK, "", JK_Funkcje_Graficzne._Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", JK_Funkcje_Graficzne._Button_Ikona.Brak)

            Else

                ListBox1.Items.Add("[" & IIf(CheckBox_Wydruk_Standardowy.Checked, "Standardowy", "Użytkownika") & "] " & NumericUpDown_ID_Wydruku.Value)

            End If

        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Button_Usun_Wydruk.Enabled = ListBox1.SelectedIndex > -1

        If (ListBox1.SelectedIndex > -1) Then
            ' Reverses the entry format: "[Użytkownika] 12" splits at "]" into "[Użytkownika" and
            ' " 12", giving ID 12 and an unchecked standard box.
            Dim list() As String = ListBox1.SelectedItem.ToString.Split("]")
            NumericUpDown_ID_Wydruku.Value = list(1).Trim
            CheckBox_Wydruk_Standardowy.Checked = list(0).Replace("[", "").Trim = "Standardowy"
        Else
            ' With no selection the inputs return to the empty state that
            ' Button_Dodaj_Wydruk_Click rejects.
            NumericUpDown_ID_Wydruku.Value = 0
            CheckBox_Wydruk_Standardowy.Checked = False
        End If

    End Sub

    Private Sub Button_Usun_Wydruk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Usun_Wydruk.Click
        If (ListBox1.SelectedIndex > -1) Then
            ' Removing the selected entry changes the selection, so SelectedIndexChanged then
            ' resets the inputs and the Remove button's state.
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        End If
    End Sub
End Class
