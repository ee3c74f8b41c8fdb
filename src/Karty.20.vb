' Sends an 18-byte request over UDP to AdresBR on port 1007 and waits for an 18-value reply whose
' last two values must equal CRC_H and CRC_L. Before each send it starts a background Receivedata
' thread. It then polls Przyszlo_LAN while pumping the message loop, and stops the thread
' afterwards. A failed attempt closes and rebinds Client, sleeps one second and tries again, with
' Tasma showing the attempt count. Once the retries run out, Blad_Odczytu_Danych is set to "tak".
Option Strict Off
Option Explicit On
Imports ADODB
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form



    Private Sub Kasowanie_Zdarzen_LAN()

        ' A runtime error in any step moves on to the next statement, so a failed parse leaves the
        ' Od fields at their reset values.
        On Error Resume Next

        Blad_Odczytu_Danych = "nie"

        Dim Proba As Integer

        Proba = "0"
        ' Eleven steps cover the first send plus ten retries, because Proba stops at 10.
        Tasma.Maximum = 11
        Tasma.Value = "0"
TuProba:

        ' Zeroing Od17 and Od18 on every pass means an attempt with no decoded reply fails the
        ' check below unless CRC_H and CRC_L are both zero.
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
        S3 = 161
        S4 = Ktora
        S5 = 0
        S6 = 0
        S7 = 0
        S8 = 0
        S9 = 0
        S10 = 0
        S11 = 0
        S12 = 0
        S13 = 0
        S14 = 0
        S15 = 0
        ' S16 is the byte sum modulo 256: with Ktora = 1, 235+187+161+1 = 584, and 584 Mod 256 =
        ' 72.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256

        ' This must run before Text is built, since CRC_H and CRC_L are appended after S16.
        LICZENIE_CCITT()

        ' Cleared just before the receiver starts, so only bytes from this attempt are scanned.
        Przyszlo_LAN = ""

        Dim Text As String
        Dim ip As Net.IPEndPoint
        Dim Odbior As Threading.Thread
        Dim bytes() As Byte

        Text = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)

        ip = New Net.IPEndPoint(Net.IPAddress.Parse(AdresBR), 1007)

        Odbior = New Threading.Thread(AddressOf Receivedata)
        Odbior.IsBackground = True
        Odbior.Start()

        bytes = System.Text.Encoding.Default.GetBytes(Text)
        Client.Send(bytes, bytes.Length, ip)

        Dim Liczenie_Bajtow2 As Integer

        Liczenie_Bajtow2 = "0"
        ' Timer counts seconds since midnight, and the +86401 Mod 86400 form survives midnight but
        ' adds one. From a start of 86399.5, the value at 0.5 is 2 and the loop goes on; at 1.5 it
        ' is 3 and the loop stops, so the wait is about two seconds.
        CzasStart = DateAndTime.Timer
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()

            ' Ensures the 36 characters from offset+1 to offset+36 exist before Mid reads them.
            If Len(Przyszlo_LAN) > 35 + Liczenie_Bajtow2 Then
                ' Three characters are turned into hex without leading zeros and joined. A match
                ' decodes the frame; otherwise the offset moves on one character.
                If Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 3, 1))) = "EBC" Then

                    ' Each Od field joins the unpadded hex of two consecutive characters, turning
                    ' 36 characters into 18 strings.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Liczenie_Bajtow2 + 36, 1)))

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

                    ' The comparison after the loop uses CRC_H and CRC_L as this call leaves them.
                    LICZENIE_CCITT_HEX()

                    Exit While

                End If
                ' This only advances while the length test holds; with too few characters, the
                ' loop keeps waiting at the same offset.
                Liczenie_Bajtow2 = Liczenie_Bajtow2 + 1

            End If

        End While
        ' Stops the receiver before Client is closed or reused.
        Odbior.Abort()
        If Od17 = CRC_H And Od18 = CRC_L Then
            Proba = "0"
        Else
            ' The eleventh failed attempt, with Proba already at 10, sets the error flag instead
            ' of retrying.
            If Proba >= 10 Then
                Blad_Odczytu_Danych = "tak"
                Client.Close()
                ' The socket is rebound even when giving up, so later calls find port 1007 open.
                Client = New Net.Sockets.UdpClient(1007)
                Exit Sub
            End If

            ' Rebinding port 1007 gives the next attempt a fresh socket, and the one-second sleep
            ' spaces out the resends.
            Client.Close()
            Sleep(1000)
            Client = New Net.Sockets.UdpClient(1007)
            Proba = Proba + 1
            Tasma.Value = Proba
            GoTo TuProba
        End If

        ' Tasma is reset only on success; a give-up exit leaves it at 10.
        Tasma.Value = 0

    End Sub
End Class
End Namespace
