' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. Settings live in the current user's registry (Mono keeps it in a file), under
' one key for the program.
Imports Microsoft.Win32

Public Module JK_Rejestry
    Friend ReadOnly Property Klucz As String
        Get
            Return "Software\" & Application.ProductName
        End Get
    End Property

    ' The library's own settings with their defaults, as the settings window lists them.
    Friend ReadOnly Ustawienia_Biblioteki As String()() = {
        New String() {"SMTP_Serwer", "localhost"},
        New String() {"SMTP_Port", "25"},
        New String() {"SMTP_SSL", "False"},
        New String() {"SMTP_Uzytkownik", ""},
        New String() {"SMTP_Haslo", ""},
        New String() {"SMTP_eMail", ""},
        New String() {"SMTP_Wylaczone", "False"},
        New String() {"Połączenie z bazą danych", "Host=localhost;Port=5433;Database=optima;Username=postgres"},
        New String() {"Ścieżka do plików LOG", ""}}

    Public Sub Rejestr_Zapisz(ByVal nazwa As String, ByVal wartosc As Object, Optional ByVal _Komunikat_Bledu As Boolean = True)
        Try
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(Klucz)
                k.SetValue(nazwa, CStr(wartosc))
            End Using
        Catch ex As Exception
            If _Komunikat_Bledu Then Zglos_Blad(ex.Message)
        End Try
    End Sub

    Public Function Rejestr_Odczytaj(ByVal nazwa As String) As Object
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(Klucz)
            If k Is Nothing Then Return ""
            Return k.GetValue(nazwa, "")
        End Using
    End Function

    Public Function Rejestr_Czy_jest(ByVal nazwa As String) As Boolean
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(Klucz)
            Return k IsNot Nothing AndAlso k.GetValue(nazwa) IsNot Nothing
        End Using
    End Function

    ' A library setting: the stored value, or its default while none is stored.
    Friend Function Ustawienie(ByVal nazwa As String) As String
        If Rejestr_Czy_jest(nazwa) Then Return Rejestr_Odczytaj(nazwa)
        Return Ustawienia_Biblioteki.First(Function(u) u(0) = nazwa)(1)
    End Function
End Module
