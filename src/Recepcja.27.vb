' Sends one 18-byte request over UDP to AdresBR, port 1007, then scans Przyszlo_LAN for a
' 36-character reply whose character pairs are decoded into Od1 to Od18 and checked against CRC_H
' and CRC_L. The request holds a fixed three-byte header, the value Ktora, zero padding, an
' additive checksum byte and two CRC bytes from LICZENIE_CCITT. A background Receivedata thread is
' started on each attempt and aborted once the wait ends. After a mismatch the shared UdpClient
' Client is reopened and the request is resent. Blad_Odczytu_Danych becomes "tak" only when
' attempts run out.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.IO.Ports

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN()
        ' Runtime errors are ignored and execution continues at the next statement, so a failed
        ' parse, send or conversion does not leave the method early.
        On Error Resume Next
        Dim Proba As Integer

        Blad_Odczytu_Danych = "nie"

        Proba = "0"


        Tasma.Maximum = 11
        Tasma.Value = "0"

' Each retry restarts here and clears every decoded field, so values from an earlier attempt are
' not compared again.
nowa_proba:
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
        S3 = 175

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
        ' Additive checksum over the first fifteen bytes; with Ktora = 1 the sum is 235 + 187 +
        ' 175 + 1 = 598, and 598 Mod 256 = 86.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256

        ' CRC_H and CRC_L become the last two request bytes and are also the values compared at
        ' zakoncz_LAN.
        Call LICZENIE_CCITT() 'Oblczenie sumy kontrolnej

        Przyszlo_LAN = ""

        Dim S As String = Chr(S1) + Chr(S2) + Chr(S3) + Chr(S4) + Chr(S5) + Chr(S6) + Chr(S7) + Chr(S8) + Chr(S9) + Chr(S10) + Chr(S11) + Chr(S12) + Chr(S13) + Chr(S14) + Chr(S15) + Chr(S16) + Chr(CRC_H) + Chr(CRC_L)

        Dim Adres_Odbicra As IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' The listener starts before Send, so it is already running when a reply can arrive.
        Dim Odbir As New Thread(AddressOf Receivedata) ' uruchomienie nowego watku
        '_______________________________________________________________________________________________________________________________
        'uruchomienie nasluchiwania w nowym watku
        Odbir.IsBackground = True
        Odbir.Start()
        '_______________________________________________________________________________________________________________________________


        Dim sendbuf As [Byte]() = Encoding.Default.GetBytes(S)

        ' Chr and Encoding.Default both go through the system ANSI code page when turning the 18
        ' values into bytes.
        Client.Send(sendbuf, sendbuf.Length, Adres_Odbicra)


        Dim i As Integer

        i = "0"
        CzasStart = DateAndTime.Timer

proba:
        ' Adding 86401 and taking Mod 86400 equals elapsed + 1, so the loop runs while under about
        ' 2 seconds have passed; across midnight, start 86399.5 and now 0.5 gives 2, still below
        ' 3.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3

            Application.DoEvents()

            ' A candidate needs 36 characters beginning at position i + 1.
            If Len(Przyszlo_LAN) > 35 + i Then

                ' Hex adds no leading zero, so a byte below 16 contributes a single digit to this
                ' three-byte comparison.
                If (Hex(Asc(Mid(Przyszlo_LAN, i + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 3, 1)))) = "EBC" Then

                    ' Every field is built from two consecutive characters, so the 18 fields use
                    ' all 36 characters from offset i.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, i + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, i + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, i + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, i + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, i + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, i + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, i + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, i + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, i + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, i + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, i + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, i + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, i + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, i + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, i + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, i + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, i + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, i + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, i + 36, 1)))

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
                    Call LICZENIE_CCITT_HEX()

                    GoTo zakoncz_LAN
                End If

                ' No match at this offset, so move one character forward and re-check the While
                ' condition.
                i = i + 1
                GoTo proba

            End If
        End While


zakoncz_LAN:

        Odbir.Abort()

        ' A timeout with no frame leaves Od17 and Od18 at 0, which are compared here too.
        If Od17 = CRC_H And Od18 = CRC_L Then 'Sprawdzamy sume kontrolna CRC
            Proba = "0"
        Else
            ' Proba goes 0 to 1 to 2 to 3 on the first three mismatches; the fourth mismatch
            ' stops, so at most four requests are sent.
            If Proba >= 3 Then
                Blad_Odczytu_Danych = "tak"
                Client.Close()
                ' The client is reopened even when giving up, leaving Client bound to port 1007.
                Client = New UdpClient(1007)
                Exit Sub
            End If
            Client.Close()
            Sleep(1000)
            Client = New UdpClient(1007)

            Proba = Proba + 1
            Tasma.Value = Proba
            GoTo nowa_proba
        End If

        Tasma.Value = 0

    End Sub

End Class
End Namespace
