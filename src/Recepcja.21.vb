' Sends one command frame for the card in Karta with the rights in Uprawnienia by UDP to AdresBR
' on port 1007, and waits for a reply, retrying when none checks out. Each attempt clears the
' reply fields and builds the frame with an additive checksum and CRC bytes. It then starts
' Receivedata on a background thread and polls Przyszlo_LAN for about two seconds. A reply counts
' when its last two decoded values equal CRC_H and CRC_L after LICZENIE_CCITT_HEX. Otherwise the
' socket is rebuilt and the attempt repeats, and after the last failure Blad_Odczytu_Danych
' becomes "tak".
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.Net

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Wpisz_na_adresie_LAN()

        ' A runtime error moves execution to the next statement, so a failing conversion or socket
        ' call never leaves the method; only the CRC comparison and the retry count decide the
        ' outcome.
        On Error Resume Next

        Blad_Odczytu_Danych = "nie"

        Dim sendBytes As [Byte]()
        Dim X As Integer
        Dim UDP As String
        Dim iprem As IPEndPoint
        Dim RD As System.Threading.Thread
        Dim PozOb As Integer

        ' X counts failed attempts, drives Tasma and ends the retries at 10, so the worst case is
        ' eleven sends, with X from 0 to 10.
        X = "0"

        Tasma.Maximum = 11
        Tasma.Value = "0"

start:

        ' Cleared on every attempt so that values from an earlier reply cannot pass the CRC
        ' comparison after a timeout.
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
        Przyszlo_LAN = ""
        S1 = 235
        S2 = 187
        S3 = 191
        S4 = Ktora
        ' Karta and Uprawnienia are each cut into four two-character pieces, characters 1-2, 3-4,
        ' 5-6 and 7-8, one frame byte each.
        S5 = CInt(Hex_Dec(Mid(Karta, 1, 2)))
        S6 = CInt(Hex_Dec(Mid(Karta, 3, 2)))
        S7 = CInt(Hex_Dec(Mid(Karta, 5, 2)))
        S8 = CInt(Hex_Dec(Mid(Karta, 7, 2)))
        S9 = CInt(Hex_Dec(Mid(Uprawnienia, 1, 2)))
        S10 = CInt(Hex_Dec(Mid(Uprawnienia, 3, 2)))
        S11 = CInt(Hex_Dec(Mid(Uprawnienia, 5, 2)))
        S12 = CInt(Hex_Dec(Mid(Uprawnienia, 7, 2)))
        S13 = 0
        S14 = AdrHI
        S15 = AdrLO
        ' Additive checksum of the first fifteen bytes, e.g. a sum of 1000 gives 1000 Mod 256 =
        ' 232.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        ' CRC_H and CRC_L, read after this call, form the last two frame bytes and are what the
        ' reply is checked against.
        LICZENIE_CCITT()

        UDP = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
        iprem = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)

        ' A new receive thread is started for every attempt and aborted at dalej before any retry.
        RD = New System.Threading.Thread(AddressOf Receivedata)
        RD.IsBackground = True
        RD.Start()

        sendBytes = Encoding.Default.GetBytes(UDP)

        Client.Send(sendBytes, sendBytes.Length, iprem)

        PozOb = "0"

        CzasStart = DateAndTime.Timer

ts:
        ' Timer counts seconds since midnight, so the +86401 and Mod 86400 keep elapsed time right
        ' across midnight; the value is elapsed+1, e.g. start 100, now 102 gives 3, ending the
        ' wait after two seconds.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3

            Application.DoEvents()

            ' Waits until all 36 characters of a frame starting at PozOb+1 have arrived.
            If Len(Przyszlo_LAN) > (35 + PozOb) Then

                If Hex(Asc(Mid(Przyszlo_LAN, PozOb + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 3, 1))) = "EBC" Then
                    ' Each value joins the Hex text of two consecutive characters, and the
                    ' eighteen values cover characters PozOb+1 to PozOb+36.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, PozOb + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, PozOb + 36, 1)))

                    Od1 = CInt(Hex_Dec(Od1A))
                    Od2 = CInt(Hex_Dec(Od2A))
                    Od3 = CInt(Hex_Dec(Od3A))
                    Od4 = CInt(Hex_Dec(Od4A))
                    Od5 = CInt(Hex_Dec(Od5A))
                    Od6 = CInt(Hex_Dec(Od6A))
                    Od7 = CInt(Hex_Dec(Od7A))
                    Od8 = CInt(Hex_Dec(Od8A))
                    Od9 = CInt(Hex_Dec(Od9A))
                    Od10 = CInt(Hex_Dec(Od10A))
                    Od11 = CInt(Hex_Dec(Od11A))
                    Od12 = CInt(Hex_Dec(Od12A))
                    Od13 = CInt(Hex_Dec(Od13A))
                    Od14 = CInt(Hex_Dec(Od14A))
                    Od15 = CInt(Hex_Dec(Od15A))
                    Od16 = CInt(Hex_Dec(Od16A))
                    Od17 = CInt(Hex_Dec(Od17A))
                    Od18 = CInt(Hex_Dec(Od18A))

                    LICZENIE_CCITT_HEX()
                    GoTo dalej
                End If


                ' No marker at this offset, so the search slides forward one character.
                PozOb = PozOb + 1

            End If

        Loop


        GoTo dalej

dalej:

        ' Stops the receive thread before the socket is closed or the next attempt starts another.
        RD.Abort()

        ' A match resets X and skips the retry path.
        If Od17 = CRC_H And Od18 = CRC_L Then
            X = "0"
            GoTo Idz_Dalej
        End If

        If X >= 10 Then
            Blad_Odczytu_Danych = "tak"
            Client.Close()
            ' The socket is rebound even on final failure, so later sends still have an open
            ' client on port 1007.
            Client = New System.Net.Sockets.UdpClient(1007)
            Exit Sub
        End If

        ' Closing and rebinding port 1007 discards the old socket before the next attempt.
        Client.Close()

        Sleep(1000)

        Client = New System.Net.Sockets.UdpClient(1007)
        X = X + 1
        Tasma.Value = X

        GoTo start

Idz_Dalej:

        Tasma.Value = "0"


    End Sub

End Class
End Namespace
