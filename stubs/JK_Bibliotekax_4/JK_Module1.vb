' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. Here: how the library reports its errors.
Public Module JK_Module1
    Public _Bledy_Do_Komunikatu As Boolean = True
    Public _Bledy_Do_Statusu As Boolean = False
    Public _Bledy_Ostatni_Komunikat As String = ""

    ' The form given to Ustal_Connection; its bottom status strip shows the errors.
    Friend _Forma_Glowna As Form_Pusta

    Friend Sub Zglos_Blad(ByVal tekst As String)
        _Bledy_Ostatni_Komunikat = tekst
        LOG_Zapisz_do_LOGu("Błąd! " & tekst, "", "Ścieżka do plików LOG")
        If _Bledy_Do_Statusu AndAlso _Forma_Glowna IsNot Nothing Then _Forma_Glowna.TSSL_Status.Text = tekst
        If _Bledy_Do_Komunikatu Then JK_Komunikat(JK_Funkcje_Graficzne._Tlo.Czerwony, JK_Funkcje_Graficzne._Ikona.Ostrzeżenie, "", tekst)
    End Sub
End Module
