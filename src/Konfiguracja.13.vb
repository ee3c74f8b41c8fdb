' Sends a fixed request frame over UDP to the device at AdresBR and waits briefly for a reply. It
' decodes the reply into the shared Od fields and checks its CRC, resending up to ten times. A
' background Receivedata thread runs while the form thread polls Przyszlo_LAN with DoEvents. The
' steps share the Client socket, the S and Od fields and CRC_H/CRC_L. The outcome is left in
' Blad_Odczytu_Danych, and the Tasma progress bar shows the retry count.
Imports System
Imports System.Data
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Sockets
Imports ADODB
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebinds the socket, builds the request, then loops through send, wait, decode and CRC check
    ''' until the check passes or the retry limit is hit.
    ''' </summary>
    Private Sub Kasowanie_Zdarzen_LAN()

        ' On Error Resume Next
        Client.Close()

        ' The old client is closed first so local port 1007 is free to bind again.
        Client = New UdpClient(1007)
        Dim Dane_a As New ADODB.Recordset
        Dim Dane_t As New ADODB.Recordset
        Dim Dane_w As New ADODB.Recordset

        ' Stays "nie" unless all retries fail, when it becomes "tak".
        Blad_Odczytu_Danych = "nie"
        Dim ByteSentc As Byte()

        Dim licznik_bledow_transmisji As Integer = "0"

        ' Retries set Value from 1 to 10, so a maximum of 11 leaves room for every step.
        Tasma.Maximum = 11
        Tasma.Value = "0"

PONOW_TRANSMISJE:

        ' Each retry clears the previous decode. Without a matching reply, Od17 and Od18 stay 0
        ' for the CRC comparison.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""

        Przyszlo_LAN = ""

        ' The request's S1 to S3 are constant and S4 carries Ktora; everything else in the body is
        ' zero.
        S1 = 235 : S2 = 187 : S3 = 161 : S4 = Ktora : S5 = 0 : S6 = 0 : S7 = 0 : S8 = 0 : S9 = 0 : S10 = 0 : S11 = 0 : S12 = 0 : S13 = 0 : S14 = 0 : S15 = 0
        ' S16 is a byte-sum checksum. With Ktora = 1 it is (235+187+161+1) Mod 256 = 584 Mod 256 =
        ' 72.
        S16 = ((S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256)

        ' CRC_H and CRC_L are appended as the last two frame characters, so this call must run
        ' before the frame is built.
        LICZENIE_CCITT()
        Dim himepage As String = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)


        Dim iprecepient As System.Net.IPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        Dim thdUdpServer As New System.Threading.Thread(AddressOf Receivedata)

        thdUdpServer.IsBackground = True
        ' The receive thread is started before Send so a fast reply has a listener.
        thdUdpServer.Start()
        ByteSentc = System.Text.Encoding.Default.GetBytes(himepage)
        Client.Send(ByteSentc, ByteSentc.Length, iprecepient)

        Dim licznik_Przyszlo_LAN As Integer = "0"

        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and the Mod keeps the elapsed time correct across
        ' the midnight reset. Elapsed e gives (e+1) Mod 86400, so polling runs while e is under
        ' about 2 seconds.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' A candidate is examined only when at least 36 characters are buffered from the
            ' current offset. Otherwise the loop just keeps pumping events.
            If Len(Przyszlo_LAN) > (35 + licznik_Przyszlo_LAN) Then
                ' Hex drops leading zeros, so this compares the unpadded hex text of three
                ' consecutive characters. A mismatch advances the offset by one character.
                Dim asc_string = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 3, 1)))
                If asc_string = "EBC" Then

                    ' The 36 characters from the match are split into 18 pairs, and each pair's
                    ' unpadded hex texts are joined.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 14, 1)))

                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, licznik_Przyszlo_LAN + 36, 1)))

                    Od1 = (Hex_Dec(Od1A))
                    Od2 = (Hex_Dec(Od2A))
                    Od3 = (Hex_Dec(Od3A))
                    Od4 = (Hex_Dec(Od4A))
                    Od5 = (Hex_Dec(Od5A))
                    Od6 = (Hex_Dec(Od6A))
                    Od7 = (Hex_Dec(Od7A))
                    Od8 = (Hex_Dec(Od8A))
                    Od9 = (Hex_Dec(Od9A))
                    Od10 = (Hex_Dec(Od10A))
                    Od11 = (Hex_Dec(Od11A))
                    Od12 = (Hex_Dec(Od12A))
                    Od13 = (Hex_Dec(Od13A))
                    Od14 = (Hex_Dec(Od14A))
                    Od15 = (Hex_Dec(Od15A))
                    Od16 = (Hex_Dec(Od16A))
                    Od17 = (Hex_Dec(Od17A))
                    Od18 = (Hex_Dec(Od18A))

                    ' Recomputes the CRC for the received data so Od17 and Od18 can be checked
                    ' against CRC_H and CRC_L.
                    LICZENIE_CCITT_HEX()
                    Exit Do
                End If
                licznik_Przyszlo_LAN = licznik_Przyszlo_LAN + 1
            End If
        Loop

        ' The receiver is stopped whether or not a frame was found.
        thdUdpServer.Abort()


        If (Od17) = (CRC_H) And (Od18) = (CRC_L) Then
            licznik_bledow_transmisji = "0"
            GoTo KONIEC
        Else
            ' After a failed check, the counter decides between giving up and retrying. It starts
            ' at 0, so the request is sent up to 11 times.
            Sleep(100)
            ' On the final failure the socket is still rebound, but Tasma is not reset.
            If licznik_bledow_transmisji >= 10 Then
                Blad_Odczytu_Danych = "tak"
                Client.Close()
                Client = New UdpClient(1007)
                Exit Sub
            End If
            ' The socket is rebuilt between attempts, which also drops any leftover datagrams.
            Client.Close()
            Sleep(1000)
            Client = New UdpClient(1007)
            licznik_bledow_transmisji = licznik_bledow_transmisji + 1
            Tasma.Value = licznik_bledow_transmisji
            GoTo PONOW_TRANSMISJE
        End If


KONIEC:

        Tasma.Value = 0
    End Sub

End Class
End Namespace
