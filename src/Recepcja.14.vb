' Checks whether a PIN is accepted at a chosen passage by sending one UDP request to the
' controller and checking its reply. The click handler first checks the passage number, address
' and port, then rebinds the shared UdpClient and builds a 25-byte frame of two-digit hex fields
' with a CCITT checksum in its last two bytes. Before each send it starts a background thread
' running Receivedata. It then polls the shared Przyszlo_LAN text for about two seconds, decoding
' a reply that starts with byte EB into the Od fields and checking that reply's checksum. At most
' two attempts are made, and then the result is shown in a message box.
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The result depends on shared form fields: ogolne_Ktora, ogolne_AdresBR, ogolne_PortBR and
    ''' ogolne_KtoryGS, the selected stay date and R_numer. The handler leaves Ktora and KtoryGS at
    ''' "999" and "99" whether it ends normally or on the error label.
    ''' </summary>
    Private Sub Klawisz_sprawdz_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_PIN.Click
        ' Run-time errors up to closing the old client are skipped; any later one ends the check
        ' with a communication error message.
        On Error Resume Next

        ' AndAlso skips the numeric test when the value is empty. Values from 0 to 199 pass.
        ' Anything else, such as 200, shows the message and stops.
        If Len(ogolne_Ktora) > 0 AndAlso ogolne_Ktora >= 0 And ogolne_Ktora < 200 Then                   'zakres dla Ktora
        Else
            MsgBox("proszę wskazać przejście", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub                                                        'wyscie z podprogramu
        End If

        ' Prefixing "a" makes an empty value and Nothing both produce "a", so one comparison
        ' rejects both.
        If ("a" & ogolne_AdresBR) = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub                                                        'wyscie z podprogramu
        End If


        If ("a" & ogolne_PortBR) = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub                                                        'wyscie z podprogramu
        End If

        ' Close runs while errors are still resumed, so a failure here does not stop the check.
        ' Only errors raised after the next line jump to Blad_komunikacji.
        Client.Close()                                                          'zamknięcie portu
        On Error GoTo Blad_komunikacji
        ' The new client listens on the same port number as the remote one, and the same client is
        ' used for every attempt below.
        Client = New UdpClient(CInt(ogolne_PortBR))                                   'portu czytania

        Blad_Odczytu_Danych = "nie"

        Dim xx As Byte()
        ' The string "1" converts to 1. The loop below runs once with 1 and once more with 0, so
        ' there are two attempts at most.
        Dim Ile_prob As Integer = "1"
        Tasma.Maximum = 4
        Tasma.Value = "0"

        ' Every Od field is cleared at the start of each attempt, so a reply decoded in an earlier
        ' attempt cannot pass the checksum test after this one.
        Do
            Od1 = 0
            Od2 = 0
            Od3 = 0
            Od4 = 0
            Od5 = 0
            Od6 = 0
            Od7 = 0
            Od8 = 0
            Od9 = 0
            Od10 = 0
            Od11 = 0
            Od12 = 0
            Od13 = 0
            Od14 = 0
            Od15 = 0
            Od16 = 0
            Od17 = 0
            Od18 = 0
            Od19 = 0
            Od20 = 0
            Od21 = 0
            Od22 = 0
            Od23 = 0
            Od24 = 0
            Od25 = 0
            Od1A = ""
            Od2A = ""
            Od3A = ""
            Od4A = ""
            Od5A = ""
            Od6A = ""
            Od7A = ""
            Od8A = ""
            Od9A = ""
            Od10A = ""
            Od11A = ""
            Od12A = ""
            Od13A = ""
            Od14A = ""
            Od15A = ""
            Od16A = ""
            Od17A = ""
            Od18A = ""
            Od19A = ""
            Od20A = ""
            Od21A = ""
            Od22A = ""
            Od23A = ""
            Od24A = ""
            Od25A = ""

            Dim ThrChild As Thread
            Dim ipep As IPEndPoint

            Dim PIN As String                                           'strona 69 PIN wysyla stanowisko

            Dim zlecenie_0 As String
            Dim zlecenie_1 As String
            Dim zlecenie_2 As String
            Dim zlecenie_3 As String
            Dim zlecenie_4 As String
            Dim zlecenie_5 As String
            Dim zlecenie_6 As String
            Dim zlecenie_7 As String
            Dim zlecenie_8 As String
            Dim zlecenie_9 As String
            Dim zlecenie_10 As String
            Dim zlecenie_11 As String
            Dim zlecenie_12 As String
            Dim zlecenie_13 As String
            Dim zlecenie_14 As String
            Dim zlecenie_15 As String
            Dim zlecenie_16 As String
            Dim zlecenie_17 As String
            Dim zlecenie_18 As String
            Dim zlecenie_19 As String
            Dim zlecenie_20 As String
            Dim zlecenie_21 As String
            Dim zlecenie_22 As String
            Dim zlecenie_23 As String
            Dim do_wysłania As String

            PIN = "EB"
            Ktora = ogolne_Ktora

            zlecenie_0 = "BB"                                           'naglowek zlecenia
            zlecenie_1 = "6A"                                           'odczyt

            zlecenie_2 = Dec_Hex(ogolne_Ktora)                          'ktore wejscie (?)

            ' Characters 3-4, 6-7 and 9-10 of the date text become the year, month and day bytes.
            ' The layout must keep those fixed positions, as in a four-digit year followed by
            ' separators.
            zlecenie_3 = Mid(cboDaty_pobytu.Text, 3, 2)                 'rok
            zlecenie_4 = Mid(cboDaty_pobytu.Text, 6, 2)                 'miesiac
            zlecenie_5 = Mid(cboDaty_pobytu.Text, 9, 2)                 'dzien

            zlecenie_6 = Dec_Hex(ogolne_KtoryGS)                        'ktory GS z modul 8
            ' The first four characters of R_numer are sent as two bytes. The reply check at the
            ' end compares two reply bytes with the whole R_numer text.
            zlecenie_7 = Mid(R_numer.Text, 1, 2)                        'licznik tam
            zlecenie_8 = Mid(R_numer.Text, 3, 2)                        'licznik wstecz

            zlecenie_9 = "00"                                           'wersja oprogramowania
            zlecenie_10 = "00"
            zlecenie_11 = "00"
            zlecenie_12 = "00"
            zlecenie_13 = "00"
            zlecenie_14 = "00"
            zlecenie_15 = "00"
            zlecenie_16 = "00"
            zlecenie_17 = "00"
            zlecenie_18 = "00"
            zlecenie_19 = "00"
            zlecenie_20 = "00"
            zlecenie_21 = "00"
            zlecenie_22 = "00"
            zlecenie_23 = "00"

            '=============================== CRC ==================================
            LiczbaCCITTdoPoliczenia = PIN & zlecenie_0 & zlecenie_1 & zlecenie_2 & zlecenie_3 & zlecenie_4 & zlecenie_5 & zlecenie_6 & zlecenie_7 & zlecenie_8 & zlecenie_9 & zlecenie_10 & zlecenie_11 & zlecenie_12 & zlecenie_13 & zlecenie_14 & zlecenie_15 & zlecenie_16 & zlecenie_17 & zlecenie_18 & zlecenie_19 & zlecenie_20 & zlecenie_21 & zlecenie_22 & zlecenie_23
            ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H
            ' and CRC_L. TotalCCITT16 is reset before every call.
            TotalCCITT16 = 0
            Call LICZENIE_CCITT_ZALVANIX()
            zlecenie_22 = Dec_Hex(CRC_H)
            zlecenie_23 = Dec_Hex(CRC_L)
            '=============================== CRC ==================================

            Me.Refresh()
            Tasma.Value = 2

            ' Each two-digit hex field becomes one character, giving a 25-character frame that is
            ' turned into bytes and sent as one datagram.
            do_wysłania = Chr(Hex_Dec(PIN)) & Chr(Hex_Dec(zlecenie_0)) & Chr(Hex_Dec(zlecenie_1)) & Chr(Hex_Dec(zlecenie_2)) & Chr(Hex_Dec(zlecenie_3)) & Chr(Hex_Dec(zlecenie_4)) & Chr(Hex_Dec(zlecenie_5)) & Chr(Hex_Dec(zlecenie_6)) & Chr(Hex_Dec(zlecenie_7)) & Chr(Hex_Dec(zlecenie_8)) & Chr(Hex_Dec(zlecenie_9)) & Chr(Hex_Dec(zlecenie_10)) & Chr(Hex_Dec(zlecenie_11)) & Chr(Hex_Dec(zlecenie_12)) & Chr(Hex_Dec(zlecenie_13)) & Chr(Hex_Dec(zlecenie_14)) & Chr(Hex_Dec(zlecenie_15)) & Chr(Hex_Dec(zlecenie_16)) & Chr(Hex_Dec(zlecenie_17)) & Chr(Hex_Dec(zlecenie_18)) & Chr(Hex_Dec(zlecenie_19)) & Chr(Hex_Dec(zlecenie_20)) & Chr(Hex_Dec(zlecenie_21)) & Chr(Hex_Dec(zlecenie_22)) & Chr(Hex_Dec(zlecenie_23))
            Przyszlo_LAN = ""
            ipep = New IPEndPoint(IPAddress.Parse(ogolne_AdresBR), ogolne_PortBR)
            ' The receiving thread is started before Send. A new thread is created on every
            ' attempt.
            ThrChild = New Thread(AddressOf Receivedata)
            ThrChild.IsBackground = True
            ThrChild.Start()
            xx = System.Text.Encoding.Default.GetBytes(do_wysłania)
            Dim anBytes As Integer
            anBytes = Client.Send(xx, xx.Length, ipep)
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight. Adding 86401 and taking Mod 86400 keeps the
            ' elapsed time right across midnight. Example: start at 86399.5 and now at 1.5 gives 2
            ' elapsed, plus 1 is 3, so waiting stops after two seconds.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3      'czeka 2 sekundy na odpowiedz

                ' DoEvents keeps the form responsive and lets Przyszlo_LAN change while this loop
                ' spins on the UI thread.
                Application.DoEvents()                                              'umozliwia wyswietlanie wartosci

                ' More than 24 characters means at least 25, so all 25 Mid reads below find a
                ' character.
                If Len(Przyszlo_LAN) > 24 Then                                      'powinien pasowac numer wersji

                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then

                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)
                        Od3 = Hex_Dec(Od3A)
                        Od4 = Hex_Dec(Od4A)
                        Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A)
                        Od7 = Hex_Dec(Od7A)
                        Od8 = Hex_Dec(Od8A)
                        Od9 = Hex_Dec(Od9A)
                        Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A)
                        Od12 = Hex_Dec(Od12A)
                        Od13 = Hex_Dec(Od13A)
                        Od14 = Hex_Dec(Od14A)
                        Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A)
                        Od17 = Hex_Dec(Od17A)
                        Od18 = Hex_Dec(Od18A)
                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)
                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)

                        '=============================== CRC ==================================
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        TotalCCITT16 = 0
                        Call LICZENIE_CCITT_ZALVANIX()
                        '=============================== CRC ==================================

                        Exit Do
                    End If

                End If

            Loop

            ' A reply whose checksum matches ends the retries at once. If no reply was decoded,
            ' Od24A and Od25A are still empty.
            If (Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                Exit Do
            End If
            If Ile_prob = 0 Then
                Exit Do
            End If
            Ile_prob = Ile_prob - 1
            ' After the first failed attempt Ile_prob is 0, so the bar shows 4 - 0 = 4 before the
            ' 500 ms pause and the second attempt.
            Tasma.Value = Tasma.Maximum - Ile_prob
            Sleep(500)
        Loop


806:    Tasma.Value = 0
        ' Setting the grid's selection colours to white on black makes selected rows look
        ' unselected.
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionForeColor = Color.Black

        Me.Refresh()

805:    If (Od24A & Od25A) <> (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
            ' A missing reply and a reply with a wrong checksum both end up here.
            MsgBox("brak poprawnej odpowiedzi", MsgBoxStyle.Critical, "Zalvanix")
        ElseIf (Od10A & Od11A) = R_numer.Text Then
            MsgBox("PIN otwiera przejście", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("PIN nie jest wpisany", MsgBoxStyle.Critical, "Zalvanix")

        End If

        Ktora = "999"
        KtoryGS = "99"
        Exit Sub

' Reached from any run-time error after the rebind, including a bad address in IPAddress.Parse or
' a failed Send. The progress bar is reset, but the grid colours are left unchanged.
Blad_komunikacji:
        Tasma.Value = 0
        MsgBox("błąd komunikacji", MsgBoxStyle.Critical, "Zalvanix")
        Ktora = "999"
        KtoryGS = "99"

    End Sub

End Class
End Namespace
