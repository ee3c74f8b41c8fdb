' Sends an 18-byte request frame over UDP port 1007 to the address in AdresBR, then polls
' Przyszlo_LAN for a 36-character reply and decodes it into the Od1 to Od18 fields. The frame
' carries Ktora, AdrHI and AdrLO, a mod-256 byte sum, and the CRC_H and CRC_L values read after
' LICZENIE_CCITT. A reply is accepted when Od17 and Od18 equal CRC_H and CRC_L after
' LICZENIE_CCITT_HEX. Otherwise the whole exchange repeats after a 500 ms pause, up to a retry
' limit.
Imports System.Threading
Imports System.Text
Imports system.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports ADODB
Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form



    Private Sub Co_na_adresie_LAN()
        ' Any runtime error, for example in Close or Send, moves on to the next statement, so a
        ' failure shows up only as a missing or mismatched reply.
        On Error Resume Next
        Client.Close()

        ' The old client is closed first so that local port 1007 is free for this new one.
        Client = New UdpClient(1007)
        Dim Roger As String

        Roger = "nie"

        Dim senddata As Byte()

        Dim licznik As Integer
       
        licznik = "0"
' Retry point: the result fields are reset, a fresh frame is sent and a new receive thread is
' started on every attempt.
TULAJ:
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

        ' Cleared so that a reply from an earlier attempt cannot be matched again.
        Przyszlo_LAN = ""
        S1 = 235
        S2 = 187
        S3 = 182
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
        S14 = AdrHI
        S15 = AdrLO
        ' Byte sum kept to one byte: with every variable byte zero, 235+187+182 = 604, and 604 Mod
        ' 256 = 92.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        LICZENIE_CCITT()

        Dim senddatas As String = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
        Dim endpoint As New IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        Dim receivethread As New Thread(AddressOf Receivedata)

        receivethread.IsBackground = True
        receivethread.Start()
        senddata = System.Text.Encoding.Default.GetBytes(senddatas)
        Client.Send(senddata, senddata.Length, endpoint)
        Dim Licznik2 As Integer

        Licznik2 = "0"
        CzasStart = DateAndTime.Timer


        ' Timer counts seconds since midnight, so this is elapsed+1 < 2, a window of about one
        ' second. Across midnight it still works: a start of 86399.5 and a current time of 0.2
        ' give 1.7.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 2
            Application.DoEvents()
            ' A full reply needs 36 characters from Licznik2. The offset only advances once that
            ' much data is present, so a short buffer is simply waited on.
            If Len(Przyszlo_LAN) > Licznik2 + 35 Then
                ' Hex adds no leading zero and never returns an empty string, so "EBC" matches
                ' only when each character gives one digit, for example codes 14, 11 and 12.
                If Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 1, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 2, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 3, 1))) = "EBC" Then
                    Od1A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 1, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 2, 1)))
                    Od2A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 3, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 4, 1)))
                    Od3A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 5, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 6, 1)))
                    Od4A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 7, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 8, 1)))
                    Od5A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 9, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 10, 1)))
                    Od6A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 11, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 12, 1)))
                    Od7A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 13, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 14, 1)))
                    Od8A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 15, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 16, 1)))
                    Od9A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 17, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 18, 1)))
                    Od10A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 19, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 20, 1)))
                    Od11A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 21, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 22, 1)))
                    Od12A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 23, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 24, 1)))
                    Od13A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 25, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 26, 1)))
                    Od14A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 27, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 28, 1)))
                    Od15A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 29, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 30, 1)))
                    Od16A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 31, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 32, 1)))
                    Od17A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 33, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 34, 1)))
                    Od18A = Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 35, 1))) & Hex(Asc(Mid$(Przyszlo_LAN, Licznik2 + 36, 1)))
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
                    Exit Do
                End If
                Licznik2 = Licznik2 + 1
            End If
        Loop

        LICZENIE_CCITT_HEX()
        ' The last decoded pair must equal the CRC bytes that were just computed. On a match,
        ' licznik is reset and the method ends.
        If Od17 = CRC_H And Od18 = CRC_L Then
            licznik = "0"
            GoTo KONIEC
        Else
            ' licznik starts at 0 and the failure branch stops at 10, so there are at most 11
            ' sends before giving up.
            If licznik >= 10 Then
                Roger = "tak"
                Exit Sub
            Else
                licznik = licznik + 1
                Call Sleep(500)
                GoTo TULAJ
            End If
        End If
KONIEC:

    End Sub
End Class
End Namespace
