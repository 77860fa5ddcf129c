' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. A plain modal message dialog.
Public Module JK_Funkcje_Graficzne
    Public Enum _Tlo
        Standardowe
        Czerwony
    End Enum

    Public Enum _Ikona
        Brak
        Pytanie
        Zastanawiajacy
        Ostrzeżenie
        Uwaga
    End Enum

    Public Enum _Button_Ikona
        Brak
        OK
    End Enum
End Module

Public Module Module_Komunikat
    ' "|" in the text breaks the line. The first button gives OK ("OK" when it has no text), the
    ' second, shown when it has a text, Cancel. The last parameters carry layout choices of the
    ' callers (-1 and blanks: the defaults) that this plain dialog does not vary.
    Public Function JK_Komunikat(Optional ByVal tlo As JK_Funkcje_Graficzne._Tlo = JK_Funkcje_Graficzne._Tlo.Standardowe,
                                 Optional ByVal ikona As JK_Funkcje_Graficzne._Ikona = JK_Funkcje_Graficzne._Ikona.Brak,
                                 Optional ByVal tytul As String = "", Optional ByVal tekst As String = "",
                                 Optional ByVal przycisk1 As String = "", Optional ByVal ikona1 As JK_Funkcje_Graficzne._Button_Ikona = JK_Funkcje_Graficzne._Button_Ikona.OK,
                                 Optional ByVal przycisk2 As String = "", Optional ByVal ikona2 As JK_Funkcje_Graficzne._Button_Ikona = JK_Funkcje_Graficzne._Button_Ikona.Brak,
                                 Optional ByVal _Modalny As Boolean = True, Optional ByVal _Szerokosc As Integer = -1,
                                 Optional ByVal _Wynik_Domyslny As DialogResult = DialogResult.OK, Optional ByVal _Wysokosc As Integer = -1,
                                 Optional ByVal przycisk3 As String = "", Optional ByVal ikona3 As JK_Funkcje_Graficzne._Button_Ikona = JK_Funkcje_Graficzne._Button_Ikona.Brak) As DialogResult
        Using okno As New Form With {.Text = IIf(tytul = "", Application.ProductName, tytul), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                     .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(420, 190), .MaximizeBox = False, .MinimizeBox = False,
                                     .BackColor = IIf(tlo = JK_Funkcje_Graficzne._Tlo.Czerwony, Color.MistyRose, SystemColors.Control)}
            Dim obraz As Icon = Nothing
            Select Case ikona
                Case JK_Funkcje_Graficzne._Ikona.Pytanie : obraz = SystemIcons.Question
                Case JK_Funkcje_Graficzne._Ikona.Zastanawiajacy : obraz = SystemIcons.Information
                Case JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, JK_Funkcje_Graficzne._Ikona.Uwaga : obraz = SystemIcons.Warning
            End Select
            If obraz IsNot Nothing Then okno.Controls.Add(New PictureBox With {.Image = obraz.ToBitmap, .Location = New Point(12, 12), .Size = New Size(32, 32)})
            okno.Controls.Add(New Label With {.Text = tekst.Replace("|", vbNewLine), .Location = New Point(56, 12), .Size = New Size(352, 130)})
            Dim ok As New Button With {.Text = IIf(przycisk1 = "", "OK", przycisk1), .DialogResult = DialogResult.OK, .Location = New Point(226, 152), .Size = New Size(88, 26)}
            okno.Controls.Add(ok)
            okno.AcceptButton = ok
            If przycisk2 <> "" Then
                okno.Controls.Add(New Button With {.Text = przycisk2, .DialogResult = DialogResult.Cancel, .Location = New Point(320, 152), .Size = New Size(88, 26)})
            Else
                ok.Left = 320
            End If
            Return okno.ShowDialog()
        End Using
    End Function
End Module
