' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. The base of every form: two status strips, the options menu (settings window,
' autostart) and the program's own parameters.
Imports Microsoft.Win32

Public Class Form_Pusta
    Inherits Form

    Public SS_Gorny As New StatusStrip With {.Dock = DockStyle.Top, .Visible = False}
    Public SS_Dolny As New StatusStrip With {.Dock = DockStyle.Bottom, .Visible = False}
    Public _Form_Opcje As New ContextMenuStrip
    Public WithEvents TSMI_UstawieniaSMTP As New ToolStripMenuItem("Ustawienia SMTP i parametry") With {.Visible = False}
    Public WithEvents TSMI_AutoStart As New ToolStripMenuItem("Uruchamiaj przy starcie systemu") With {.Visible = False}
    ' {name, default} pairs of the program's parameters, shown in the settings window.
    Public DGV_Par_Dodatkowe As ArrayList
    Friend TSSL_Status As New ToolStripStatusLabel

    Private Const KLUCZ_AUTOSTARTU As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    Public Sub New()
        _Form_Opcje.Items.AddRange(New ToolStripItem() {TSMI_UstawieniaSMTP, TSMI_AutoStart})
        SS_Gorny.Items.Add(New ToolStripDropDownButton("Opcje") With {.DropDown = _Form_Opcje})
        SS_Dolny.Items.Add(TSSL_Status)
        Controls.Add(SS_Gorny)
        Controls.Add(SS_Dolny)
    End Sub

    ' A parameter that the settings do not hold yet gets its default before the Load handlers read it.
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If DGV_Par_Dodatkowe IsNot Nothing Then
            For Each parametr As String() In DGV_Par_Dodatkowe
                If Not Rejestr_Czy_jest(parametr(0)) Then Rejestr_Zapisz(parametr(0), parametr(1))
            Next
        End If
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(KLUCZ_AUTOSTARTU)
            TSMI_AutoStart.Checked = k IsNot Nothing AndAlso k.GetValue(Application.ProductName) IsNot Nothing
        End Using
        MyBase.OnLoad(e)
    End Sub

    Private Sub TSMI_AutoStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_AutoStart.Click
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(KLUCZ_AUTOSTARTU)
            If TSMI_AutoStart.Checked Then
                k.DeleteValue(Application.ProductName, False)
            Else
                k.SetValue(Application.ProductName, """" & Application.ExecutablePath & """")
            End If
        End Using
        TSMI_AutoStart.Checked = Not TSMI_AutoStart.Checked
    End Sub

    ' One name/value grid for the library's settings and the program's parameters (stored by OnLoad
    ' already), saved on OK.
    Private Sub TSMI_UstawieniaSMTP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_UstawieniaSMTP.Click
        Using okno As New Form With {.Text = "Ustawienia", .ClientSize = New Size(640, 420), .StartPosition = FormStartPosition.CenterParent}
            Dim siatka As New DataGridView With {.Dock = DockStyle.Top, .Height = 370, .AllowUserToAddRows = False, .RowHeadersVisible = False,
                                                 .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            siatka.Columns.Add("Nazwa", "Nazwa")
            siatka.Columns.Add("Wartosc", "Wartość")
            siatka.Columns(0).ReadOnly = True
            For Each u As String() In Ustawienia_Biblioteki
                siatka.Rows.Add(u(0), Ustawienie(u(0)))
            Next
            If DGV_Par_Dodatkowe IsNot Nothing Then
                For Each parametr As String() In DGV_Par_Dodatkowe
                    siatka.Rows.Add(parametr(0), Rejestr_Odczytaj(parametr(0)))
                Next
            End If
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(452, 384), .Size = New Size(88, 26)}
            okno.Controls.AddRange(New Control() {siatka, ok, New Button With {.Text = "Anuluj", .DialogResult = DialogResult.Cancel, .Location = New Point(544, 384), .Size = New Size(88, 26)}})
            If okno.ShowDialog(Me) = DialogResult.OK Then
                siatka.EndEdit()
                For Each wiersz As DataGridViewRow In siatka.Rows
                    Rejestr_Zapisz(wiersz.Cells(0).Value, If(wiersz.Cells(1).Value, "").ToString)
                Next
            End If
        End Using
    End Sub
End Class
