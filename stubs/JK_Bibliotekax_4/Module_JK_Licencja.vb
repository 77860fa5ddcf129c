' Stand-in for the licence check of the maker's library JK_Bibliotekax_4 (no registry serves it, and
' no licence server can be reached): it always refuses, so the program runs as DEMO. No key,
' setting or start passes it.
Public Module Module_JK_Licencja
    Public ReadOnly Property _Czy_Wersja_Demo As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property _Licencja_Wersja As String
        Get
            Return "DEMO"
        End Get
    End Property
End Module
