' Two form routines work on one controller slot at a time, chosen by Autonumer. Each splits the
' one-based Autonumer into a zero-based low and high address byte. Each then picks the E-prefixed
' or the plain LAN routine from the first character of TypBR, and afterwards reads the
' controller's reply from the shared Od…A fields. The check routine reports whether the card in
' KartaNumer opens the room selected by KtoryGS. The erase routine validates the gateway settings,
' writes fixed Karta and Uprawnienia values and confirms them from the reply. Every outcome
' reaches the user only as a message box, never as a return value.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one slot and shows an opens or does-not-open message. The card number and rights byte
    ''' come from different reply fields for C0/CD gateways than for E-prefixed ones. Nothing is
    ''' shown at all if TypBR fits neither case, if KtoryGS is not 0–7 in one- or two-digit form, or
    ''' if an E reply is checked with a KartaNumer that is neither 14 nor 8 characters long.
    ''' </summary>
    Private Sub Sprawdzenie_jednej_karty_w_sterowniku_hotelowym()
        ' On Error Resume Next
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256
        ' Only the first character picks the read routine, so any type starting with E uses the X
        ' variant, while the C0/CD test below compares the whole string.
        If Mid(TypBR, 1, 1) = "E" Then
            Co_na_adresie_LAN_X()
        Else
            Co_na_adresie_LAN()
        End If
        Tasma.Value = 0
        Dim Uprawnienia_ASCII As String
        ' This default is kept when TypBR is neither C0/CD nor E-prefixed, but no branch then
        ' reads it.
        Uprawnienia_ASCII = "00000000"
        If TypBR = "C0" Or TypBR = "CD" Then
            ' For C0/CD replies the rights byte is Od11A. It is turned into an eight-character 0/1
            ' string that the Mid calls below index from position 1.
            Uprawnienia_ASCII = Przeksztalcenie_Hex_na_Bity(Od11A)
            ' The card must match first: a mismatch gives the failure message whatever the rights
            ' bits say. Here the card is the four fields Od4A to Od7A.
            If KartaNumer = Od4A & Od5A & Od6A & Od7A Then
                ' KtoryGS n selects character 8 − n, so "03" or "3" checks character 5 and "07"
                ' checks character 1. Only these one- and two-digit spellings are tested, so
                ' values such as "08" or " 3" fall through every branch without any message.
                If KtoryGS = "00" Or KtoryGS = "0" Then
                    If Mid(Uprawnienia_ASCII, 8, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                Else
                    If KtoryGS = "01" Or KtoryGS = "1" Then
                        If Mid(Uprawnienia_ASCII, 7, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    Else
                        If KtoryGS = "02" Or KtoryGS = "2" Then
                            If Mid(Uprawnienia_ASCII, 6, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                        Else
                            If KtoryGS = "03" Or KtoryGS = "3" Then
                                If Mid(Uprawnienia_ASCII, 5, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                            Else
                                If KtoryGS = "04" Or KtoryGS = "4" Then
                                    If Mid(Uprawnienia_ASCII, 4, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                Else
                                    If KtoryGS = "05" Or KtoryGS = "5" Then
                                        If Mid(Uprawnienia_ASCII, 3, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                    Else
                                        If KtoryGS = "06" Or KtoryGS = "6" Then
                                            If Mid(Uprawnienia_ASCII, 2, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                        Else
                                            If KtoryGS = "07" Or KtoryGS = "7" Then
                                                If Mid(Uprawnienia_ASCII, 1, 1) = "1" Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
            End If
        Else
            ' E-prefixed replies hold the rights in Od16A and the card from Od6A onward. Unlike
            ' the C0/CD path, the card match and the rights bit are tested in one condition, so
            ' either one failing gives the same failure message.
            If Mid(TypBR, 1, 1) = "E" Then
                Uprawnienia_ASCII = Przeksztalcenie_Hex_na_Bity(Od16A)
                ' The length of KartaNumer decides how many reply fields make up the card: 14
                ' characters are compared against the seven fields Od6A to Od12A, and 8 characters
                ' against Od6A to Od9A.
                If Len(KartaNumer) = 14 Then
                    If KtoryGS = "00" Or KtoryGS = "0" Then
                        If Mid(Uprawnienia_ASCII, 8, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    Else
                        If KtoryGS = "01" Or KtoryGS = "1" Then
                            If Mid(Uprawnienia_ASCII, 7, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                        Else
                            If KtoryGS = "02" Or KtoryGS = "2" Then
                                If Mid(Uprawnienia_ASCII, 6, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                            Else
                                If KtoryGS = "03" Or KtoryGS = "3" Then
                                    If Mid(Uprawnienia_ASCII, 5, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                Else
                                    If KtoryGS = "04" Or KtoryGS = "4" Then
                                        If Mid(Uprawnienia_ASCII, 4, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                    Else
                                        If KtoryGS = "05" Or KtoryGS = "5" Then
                                            If Mid(Uprawnienia_ASCII, 3, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                        Else
                                            If KtoryGS = "06" Or KtoryGS = "6" Then
                                                If Mid(Uprawnienia_ASCII, 2, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                            Else
                                                If KtoryGS = "07" Or KtoryGS = "7" Then
                                                    If Mid(Uprawnienia_ASCII, 1, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' This uses the same KtoryGS-to-character mapping as above, compared against
                    ' the shorter four-field card.
                    If Len(KartaNumer) = 8 Then
                        If KtoryGS = "00" Or KtoryGS = "0" Then
                            If Mid(Uprawnienia_ASCII, 8, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                        Else
                            If KtoryGS = "01" Or KtoryGS = "1" Then
                                If Mid(Uprawnienia_ASCII, 7, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                            Else
                                If KtoryGS = "02" Or KtoryGS = "2" Then
                                    If Mid(Uprawnienia_ASCII, 6, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                Else
                                    If KtoryGS = "03" Or KtoryGS = "3" Then
                                        If Mid(Uprawnienia_ASCII, 5, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                    Else
                                        If KtoryGS = "04" Or KtoryGS = "4" Then
                                            If Mid(Uprawnienia_ASCII, 4, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                        Else
                                            If KtoryGS = "05" Or KtoryGS = "5" Then
                                                If Mid(Uprawnienia_ASCII, 3, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                            Else
                                                If KtoryGS = "06" Or KtoryGS = "6" Then
                                                    If Mid(Uprawnienia_ASCII, 2, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                                Else
                                                    If KtoryGS = "07" Or KtoryGS = "7" Then
                                                        If Mid(Uprawnienia_ASCII, 1, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Erases one slot by writing fixed values and reading them back. It first checks that the slot
    ''' number, line number, gateway address, type and port are present. Each failed check shows its
    ''' own message and leaves before anything is sent to the controller.
    ''' </summary>
    Private Sub Usuniecie_jednej_karty_ze_sterownika()
        ' On Error Resume Next
        If Autonumer >= 1 And Autonumer <= 30000 Then Else MsgBox("Nieprawidłowy Autonumer", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        If Ktora >= 0 And Ktora <= 200 Then Else MsgBox("Nie podano numeru linii", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' These tests check length only: an AdresBR of at least 7 characters, and a TypBR and
        ' PortBR of at least 2, pass whatever their content.
        If Len(AdresBR) < 7 Then MsgBox("Nie podano adresu IP", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        If Len(TypBR) < 2 Then MsgBox("Nie podano typu bramki ", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        If Len(PortBR) < 2 Then MsgBox("Nie podano portu bramki ", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' These values are set before the write call and replace whatever Karta and Uprawnienia
        ' held before. They stay set after this routine returns.
        Karta = "FFFFFFFF"
        Uprawnienia = "7F0024FF"
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256
        ' This is the same first-character dispatch as in the check routine, here choosing a write
        ' routine instead of a read routine.
        If Mid(TypBR, 1, 1) = "E" Then
            Wpisz_na_adresie_LAN_X()
        Else
            Wpisz_na_adresie_LAN()
        End If
        Tasma.Value = 0
        ' The expected string is Karta followed by Uprawnienia as set above. If either value
        ' changes, change this literal too, or a successful erase will report failure. An E-type
        ' reply holds the card from Od6A and the rights in Od13A to Od16A.
        Dim Odczyt As String = Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A
        If Mid(TypBR, 1, 1) = "E" Then Odczyt = Od6A & Od7A & Od8A & Od9A & Od13A & Od14A & Od15A & Od16A
        ' Only an exact match of all sixteen characters counts as success, and the message box is
        ' the only result the caller gets.
        If Odczyt = "FFFFFFFF7F0024FF" Then MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix") Else MsgBox("Polecenie nie zostało wykonane", MsgBoxStyle.Critical, "Zalvanix")
    End Sub
End Class
End Namespace
