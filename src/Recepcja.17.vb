' Reads or overwrites one card slot in a hotel door controller and tells the operator the result
' in a message box. Both routines turn the one-based Autonumer into a zero-based slot address
' split into AdrLO and AdrHI, then choose the LAN routine by the first letter of TypBR. The read
' and write routines talk to the controller through shared class state: the address bytes, Karta
' and Uprawnienia going out, and the reply fields Od4A to Od16A plus the Blad_Odczytu_Danych flag
' coming back. Those fields must be inspected only after the call returns. Both routines run under
' On Error Resume Next, so a failing statement is skipped rather than ending the routine.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the slot, then checks two things. The number typed in txtNumKarty must equal the card
    ''' fields of the reply. The rights byte must have the bit for the chosen KtoryGS set. The C0/CD
    ''' and E-type controllers keep these in different fields. Only one message is shown per run,
    ''' and some inputs produce no message at all.
    ''' </summary>
    Private Sub Sprawdzenie_jednej_karty_w_sterowniku_hotelowym()

        ' 	Weryfikuje , czy dana karta otwiera pokój

        On Error Resume Next
        ' Low and high byte of the zero-based slot index. For example, Autonumer 300 gives index
        ' 299, so AdrLO is 43 and AdrHI is 1. This routine has no range check, so an Autonumer of
        ' 0 yields AdrLO -1 and AdrHI 0.
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256


        ' Types starting with E are read by the X variant. The checks below must come after this
        ' call, because they use the Od fields. A read that fails, or never starts, ends here.
        Blad_Odczytu_Danych = "tak"
        If Mid(TypBR, 1, 1) = "E" Then
            Co_na_adresie_LAN_X()
        Else
            Co_na_adresie_LAN()

        End If
        If Blad_Odczytu_Danych = "tak" Then
            Tasma.Value = 0
            MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Tasma.Value = 0
        ' The all-zero default matters under On Error Resume Next. If the hex-to-bits conversion
        ' below throws, the assignment is skipped and every bit test finds "0", which reports
        ' "does not open".
        Dim ILe_Bitow As String = "00000000"
        ' The text box value is compared as typed, with no trimming or padding. Surrounding spaces
        ' or a different length never match the reply fields.
        KartaNumer = txtNumKarty.Text


        ' For C0 and CD, the card number must equal Od4A to Od7A joined, and the rights come from
        ' Od11A. A TypBR that is neither C0, CD nor starts with E gets past the read but shows no
        ' verdict.
        If TypBR = "C0" Or TypBR = "CD" Then
            ' Po sprawdzeniu oprogramowania okazuje sie ,że w tym programie 
            ' nie ma rozbicia na baterie . Procesory nie odpowiadają bo nie ma podtrzymania
            ' dla nich. Dlatego sprawdzanie dzieje sie za pomoca jednego polecenia. 
            ' 4 wsp 00000001 - wysle przez odpalenie batorii 0

            ILe_Bitow = Przeksztalcenie_Hex_na_Bity(Od11A)
            ' The card match is tested once, before the bit. A mismatch falls to the final Else
            ' and reports "does not open" whatever KtoryGS is.
            If KartaNumer = Od4A & Od5A & Od6A & Od7A Then
                ' KtoryGS n, written either as "0n" or "n" for n from 0 to 7, tests character 8 -
                ' n of the bit string. For example, KtoryGS "03" checks position 5, and "00"
                ' checks the last character. Any other value, such as "08" or " 3", matches no
                ' branch and no message is shown.
                If KtoryGS = "00" Or KtoryGS = "0" Then
                    If Mid(ILe_Bitow, 8, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                    If Mid(ILe_Bitow, 7, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                    If Mid(ILe_Bitow, 6, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                    If Mid(ILe_Bitow, 5, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                    If Mid(ILe_Bitow, 4, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                    If Mid(ILe_Bitow, 3, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                    If Mid(ILe_Bitow, 2, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                    If Mid(ILe_Bitow, 1, 1) = "1" Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                End If
            Else
                MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
            End If

        ElseIf Mid(TypBR, 1, 1) = "E" Then
            ' E-type replies carry the rights in Od16A and the card number starting at Od6A. Here
            ' the card and the bit are tested together, so either failing gives the same "does not
            ' open" message.
            ILe_Bitow = Przeksztalcenie_Hex_na_Bity(Od16A)

            ' A 14-character number is compared with the seven fields Od6A to Od12A. The same bit
            ' mapping applies as above: KtoryGS n checks position 8 - n.
            If Len(KartaNumer) = 14 Then
                If KtoryGS = "00" Or KtoryGS = "0" Then
                    If Mid(ILe_Bitow, 8, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                    If Mid(ILe_Bitow, 7, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                    If Mid(ILe_Bitow, 6, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                    If Mid(ILe_Bitow, 5, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                    If Mid(ILe_Bitow, 4, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                    If Mid(ILe_Bitow, 3, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                    If Mid(ILe_Bitow, 2, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                    If Mid(ILe_Bitow, 1, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                End If

            ElseIf Len(KartaNumer) = 8 Then

                ' An 8-character number is compared with only Od6A to Od9A. Any other length, for
                ' example 10 characters, matches neither branch, and the routine ends silently.
                If KtoryGS = "00" Or KtoryGS = "0" Then
                    If Mid(ILe_Bitow, 8, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                    If Mid(ILe_Bitow, 7, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                    If Mid(ILe_Bitow, 6, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                    If Mid(ILe_Bitow, 5, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                    If Mid(ILe_Bitow, 4, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                    If Mid(ILe_Bitow, 3, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                    If Mid(ILe_Bitow, 2, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                    If Mid(ILe_Bitow, 1, 1) = "1" And KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        MsgBox("Karta otwiera ten pokój", MsgBoxStyle.Information, "Zalvanix")
                    Else
                        MsgBox("Karta nie otwiera tego pokoju", MsgBoxStyle.Critical, "Zalvanix")
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Erases one slot by writing the fixed pattern in Karta and Uprawnienia to it. It then judges
    ''' success from the reply fields the write leaves behind. Each of the input checks below exits
    ''' with its own message before anything is sent.
    ''' </summary>
    Private Sub Usuniecie_jednej_karty_ze_sterownika()

        ' Autonumer is limited to 1 to 30000. The largest address is therefore index 29999, which
        ' gives AdrHI 117 and AdrLO 47, so AdrHI stays within one byte.
        On Error Resume Next
        ' Weryfikacja Autonumer - pozycja w pliku Karty.dat
        If Autonumer >= 1 And Autonumer <= 30000 Then
        Else
            MsgBox("Nieprawidłowy Autonumer", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Ktora must be between 0 and 200 inclusive. Anything outside that range is reported as a
        ' missing line number.
        If Ktora >= 0 And Ktora <= 200 Then
        Else
            MsgBox("Nie podano numeru linii", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Only the length is checked, not the format. Seven characters is the shortest dotted IPv4
        ' text, such as 1.2.3.4.
        If Len(AdresBR) < 7 Then
            MsgBox("Nie podano adresu IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Two characters are required. The first letter decides which write routine is used, and
        ' an "E" selects the X variant.
        If Len(TypBR) < 2 Then
            MsgBox("Nie podano typu bramki ", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Co jest wysylane do sterownika hotelowego ,zmieniane na HEX
        Karta = "FFFFFFFF"
        Uprawnienia = "7F0024FF"

        ' Obliczenie adresu LAN
        AdrLO = (Autonumer - 1) Mod 256
        ' Same address split as in the card check. For example, Autonumer 1 writes index 0, giving
        ' AdrLO 0 and AdrHI 0.
        AdrHI = (Autonumer - 1) \ 256
        ' The X write is used for E-type controllers, matching the reader choice in the card
        ' check. The reply field layout read afterwards depends on the same test.
        If Mid(TypBR, 1, 1) = "E" Then
            Wpisz_na_adresie_LAN_X()
        Else
            Wpisz_na_adresie_LAN()
        End If

        ' The bar is reset only after the write returns.
        Tasma.Value = 0

        ' Success means the write got a valid reply and the fields after it equal Karta followed by
        ' Uprawnienia. If either value above changes, this string must change with it, or every
        ' erase will be reported as failed. An E-type reply holds the card from Od6A and the rights
        ' in Od13A to Od16A.
        Dim Odczyt As String = Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A
        If Mid(TypBR, 1, 1) = "E" Then Odczyt = Od6A & Od7A & Od8A & Od9A & Od13A & Od14A & Od15A & Od16A
        ' Both conditions must hold. A reply with the right fields but the error flag set, or a
        ' clean reply with any other content, is reported as not done.
        If Blad_Odczytu_Danych = "nie" And Odczyt = "FFFFFFFF7F0024FF" Then
            MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Polecenie nie zostało wykonane", MsgBoxStyle.Critical, "Zalvanix")
        End If

    End Sub

End Class
End Namespace
