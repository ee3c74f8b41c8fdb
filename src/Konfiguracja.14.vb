' Sends one fixed-layout UDP request to the address in AdresBR and waits for a matching
' 36-character reply, retrying until the reply checks out or the attempts run out. The frame is
' built from the shared fields S1 to S16 plus the CRC_H and CRC_L values set by LICZENIE_CCITT. A
' background Receivedata thread is started before sending; the wait loop then polls the shared
' Przyszlo_LAN text. Results go to the Od fields, Tasma shows the retry count and
' Blad_Odczytu_Danych reports failure.
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Kasowanie_Kart_LAN()
        Dim p As Integer
        Dim Buf() As Byte

        ' Any error, such as closing a Client that is not open, continues at the next statement
        ' instead of leaving the method.
        On Error Resume Next
        Client.Close()
        Client = New UdpClient(1007)
        Blad_Odczytu_Danych = "nie"
        ' p counts failed attempts: failures at p = 0 to 9 send again, so at most eleven requests
        ' go out before giving up.
        p = "0"
' Every attempt clears the decoded fields, so a failed attempt leaves no old reply values behind.
Nowa_proba:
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

        S1 = &HEB
        S2 = &HBB
        S3 = &HBC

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
        ' S16 is the byte sum of the first fifteen bytes. For example, with S4 = 5 it is (235 +
        ' 187 + 188 + 5) Mod 256 = 103.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        LICZENIE_CCITT()
        Dim temp As String = Chr(S1) + Chr(S2) + Chr(S3) + Chr(S4) + Chr(S5) + Chr(S6) + Chr(S7) + Chr(S8) + Chr(S9) + Chr(S10) + Chr(S11) + Chr(S12) + Chr(S13) + Chr(S14) + Chr(S15) + Chr(S16) + Chr(CRC_H) + Chr(CRC_L)
        Dim EP As New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' The receiver starts before Send so an early reply is not missed.
        Dim Odbieranie As New Thread(AddressOf Receivedata)
        Odbieranie.IsBackground = True
        Odbieranie.Start()
        ' Characters above 127 become bytes through the system's default ANSI code page.
        Buf = System.Text.Encoding.Default.GetBytes(temp)
        Client.Send(Buf, Buf.Length, EP)

        '===================================================================================
        'Opóznienie-------------------------------------------------------------------------
        Dim n As Integer
        n = "0"
        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and the Mod keeps the elapsed time correct across
        ' midnight. The +86401 adds one second, so with a start of 100.0 the loop stops at 102.0
        ' and waits about two seconds.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' A scan at offset n needs 36 characters from n + 1. Until that many have arrived, n
            ' stays where it is and the loop keeps waiting.
            If Len(Przyszlo_LAN) > 35 + n Then
                ' The start of the reply is found by comparing the joined hex text of three
                ' characters with "EBC". Without a match, n moves one character to the right.
                If Hex(Asc(Mid(Przyszlo_LAN, n + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 3, 1))) = "EBC" Then
                    ' Each Od field is built from two reply characters, taken as hex text and
                    ' passed through Hex_Dec.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, n + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, n + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, n + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, n + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, n + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, n + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, n + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, n + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, n + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, n + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, n + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, n + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, n + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, n + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, n + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, n + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, n + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, n + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, n + 36, 1)))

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

                    LICZENIE_CCITT_HEX()
                    Exit Do
                End If
                n += 1
            End If
        Loop
        Odbieranie.Abort()

        ' Success means the last two reply values equal CRC_H and CRC_L as left by
        ' LICZENIE_CCITT_HEX.
        If Od17 = CRC_H And Od18 = CRC_L Then
            p = "0"
            Tasma.Value = 0
            Exit Sub
        End If
        If p < 10 Then
            p += 1
        Else
            Blad_Odczytu_Danych = "tak"
            Client.Close()
            Client = New UdpClient(1007)
            Exit Sub
        End If
        ' Before the next attempt, the socket on port 1007 is reopened after a one-second pause.
        Client.Close()
        Sleep(1000)
        Client = New UdpClient(1007)
        Tasma.Value = p
        GoTo Nowa_proba
    End Sub
End Class
End Namespace
