' Stand-in for the maker's library JK_Bibliotekax_4 (no registry serves it): only the members that
' JK_OPT_Email calls. Mail goes out with System.Net.Mail to the SMTP server of the settings window.
Imports System.Net
Imports System.Net.Mail

Public Module Module_JK_Funkcje

    Public Function JK_LastChar(ByVal tekst As String, ByVal znak As String) As String
        If tekst.EndsWith(znak) Then Return tekst
        Return tekst & znak
    End Function

    ' Encodes only: the decoding direction is not part of this stand-in.
    Public Function JK_Kr(ByVal tekst As String, ByVal _Koduj As Boolean) As String
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(StrReverse(tekst)))
    End Function

    ' A statement that does nothing, kept where the callers swallow an error.
    Public Sub oo()
    End Sub

    ' "od", "do" and "dw" may list several addresses split on ";". The two flags that JK_OPT_Email
    ' always passes as False (message box on error, read receipt) are not used here.
    Public Function JK_Wyslij_PoczteSMTP(ByVal od As String, ByVal _do As String, ByVal dw As String, ByVal temat As String, ByVal tresc As String,
                                        ByVal _Komunikat_Bledu As Boolean, ByVal _Html As Boolean, ByVal zalaczniki As ArrayList, ByVal _Potwierdzenie As Boolean) As Boolean
        _Bledy_Ostatni_Komunikat = ""
        Try
            Using wiadomosc As New MailMessage()
                wiadomosc.From = New MailAddress(od.Split(";"c)(0).Trim)
                For Each adres As String In _do.Split(";"c).Where(Function(a) a.Trim <> "")
                    wiadomosc.To.Add(adres.Trim)
                Next
                For Each adres As String In dw.Split(";"c).Where(Function(a) a.Trim <> "")
                    wiadomosc.CC.Add(adres.Trim)
                Next
                wiadomosc.Subject = temat
                wiadomosc.Body = tresc
                wiadomosc.IsBodyHtml = _Html
                ' The callers build Windows paths; "\" is the folder separator there.
                If zalaczniki IsNot Nothing Then
                    For Each plik As String In zalaczniki
                        wiadomosc.Attachments.Add(New Attachment(plik.Replace("\"c, IO.Path.DirectorySeparatorChar)))
                    Next
                End If
                Using klient As New SmtpClient(Ustawienie("SMTP_Serwer"), CInt(Ustawienie("SMTP_Port")))
                    klient.EnableSsl = CBool(Ustawienie("SMTP_SSL"))
                    If Ustawienie("SMTP_Uzytkownik") <> "" Then klient.Credentials = New NetworkCredential(Ustawienie("SMTP_Uzytkownik"), Ustawienie("SMTP_Haslo"))
                    klient.Send(wiadomosc)
                End Using
            End Using
            Return True
        Catch ex As Exception
            Zglos_Blad(ex.Message & If(ex.InnerException Is Nothing, "", " " & ex.InnerException.Message))
            Return False
        End Try
    End Function
End Module
