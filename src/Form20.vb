' Lists top-level e-mail templates in ListBox1 and opens Form2 to add a new template or edit the
' selected one. Form2 gets -1 for a new template or the selected row's ID. The list is reloaded
' after each dialog closes so changes show. Edit is enabled only while a row is selected, and
' closing the form sets DialogResult to Cancel.
Imports JK_Bibliotekax_4.Module_JK_Tabele

Public Class Form20

    Private Sub Form20_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Form20_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SS_Gorny.Visible = True
        Odczytaj_Szablony()
    End Sub

    Private Sub Button_Zamknij_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button_DodajNowy_Click(sender As System.Object, e As System.EventArgs) Handles Button_DodajNowy.Click
        Dim Forma As New Form2

        Forma._ID_Szablonu = -1

        Forma.ShowDialog(Me)
        Forma.Dispose()

        Odczytaj_Szablony()

    End Sub

    Private Sub Button_Edytuj_Click(sender As System.Object, e As System.EventArgs) Handles Button_Edytuj.Click

        Dim Forma As New Form2
        ' SelectedValue is the ID column that Odczytaj_Szablony sets as ValueMember.
        Forma._ID_Szablonu = CInt(Me.ListBox1.SelectedValue)

        Forma.ShowDialog(Me)
        Forma.Dispose()

        Odczytaj_Szablony()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Me.Button_Edytuj.Enabled = Me.ListBox1.SelectedIndex > -1

    End Sub

    Private Sub Odczytaj_Szablony()
        ' Only rows with ParentID -1 are listed, sorted by type then name, and each label is
        ' prefixed by type, so a type 2 template named Offer shows as "[SRV] Offer".
        ListBox1.DataSource = Tabela_Select("JK_OPT_Email_Szablony_ID, '[' +   CASE JK_OPT_Email_Szablony_TypDokumentu WHEN 1 THEN 'HA' WHEN 2 THEN 'SRV' ELSE 'szablon zależny' END + '] '+JK_OPT_Email_Szablony_Nazwa as nazwa", "JK_OPT_Email_Szablony", "JK_OPT_Email_Szablony_ParentID = -1", "JK_OPT_Email_Szablony_TypDokumentu, JK_OPT_Email_Szablony_Nazwa", False, 0)
        ListBox1.DisplayMember = "nazwa"
        ListBox1.ValueMember = "JK_OPT_Email_Szablony_ID"
        ' Each reload leaves no row selected, so the user must pick one again before editing.
        ListBox1.ClearSelected()
    End Sub

End Class
