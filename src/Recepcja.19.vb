' Reads a sequence of records from a device over UDP: for each address it sends an 18-byte
' request, waits for a reply, checks its CRC and logs the record. The request bytes S1–S16, the
' CRC_H/CRC_L pair, the Od fields and Przyszlo_LAN are class-level state shared with
' LICZENIE_CCITT, LICZENIE_CCITT_HEX, Hex_Dec and the Receivedata thread. The reply is read from
' Przyszlo_LAN, which is cleared before each send while a Receivedata thread runs. A failed CRC
' resends the same address, and any runtime error ends the read with Blad_Odczytu_Danych set to
' "tak".
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Threading
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Tasma shows retry progress, not record progress. Its Maximum of 11 covers an error count of
    ''' 0–10.
    ''' </summary>
    Private Sub Czytanie_linii_LAN()
        On Error GoTo 2099
        Tasma.Value = 0
        Tasma.Maximum = 11
        Dim WszystkieBajty As Byte()
        Dim LicznikBledow As Integer = "0"
        Dim Br As Threading.Thread

        Dim RekordLAN As Int16 = 0

        ' Only S14/S15 (address) and the derived S16/CRC change between requests, so the fixed
        ' bytes are set once before label 2001.
        S1 = 235
        S2 = 187
        S3 = 177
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
        Adres_HI = 0
        Adres_LO = 0

2001:
        S14 = Adres_HI
        S15 = Adres_LO
        ' S16 is a byte-sum checksum, e.g. a sum of 700 gives 700 Mod 256 = 188. The CRC bytes are
        ' read after LICZENIE_CCITT runs, so S1–S16 must be final first.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        LICZENIE_CCITT()
        ' Fields are zeroed so a timed-out wait leaves Od17/Od18 at 0, which then fails the CRC
        ' comparison unless the CRC bytes are also 0.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""

        Dim msg As String = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
        Dim RemoteIPEndPoint As New Net.IPEndPoint(Net.IPAddress.Parse(AdresBR), 1007)
        ' A fresh receiver thread is started for every attempt and aborted at label 2032.
        Br = New Threading.Thread(AddressOf Receivedata)
        Br.IsBackground = True
        Br.Start()

        WszystkieBajty = System.Text.Encoding.Default.GetBytes(msg)
        Client.Send(WszystkieBajty, WszystkieBajty.Length, RemoteIPEndPoint) 'wysylanie paczki UDP (wysylanie zapytania)

        Dim iii As Integer = "0"
        ' Adding 86401 before Mod 86400 keeps the elapsed time positive across midnight. For
        ' example, start 86399.5 and now 0.5 gives 2, so the wait window is under 3 seconds.
        CzasStart = DateAndTime.Timer
2003:
        'Odebranie danych z UDP
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3 'niech dziala tak przez 2 sekundy
            Application.DoEvents()


            ' At least 36 characters must follow offset iii before a frame is parsed, which gives
            ' the 18 two-byte pairs below.
            If Len(Przyszlo_LAN) > 35 + iii Then

                ' If the Hex text of the three bytes at iii is not "EBC", the scan slides one
                ' character forward and waits for more data.
                If Hex(Asc(Mid(Przyszlo_LAN, iii + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 3, 1))) = "EBC" Then


                    ' Each Od*A joins the Hex of two bytes without zero padding, so byte 5
                    ' contributes "5", not "05".
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, iii + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, iii + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, iii + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, iii + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, iii + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, iii + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, iii + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, iii + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, iii + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, iii + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 20, 1)))

                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, iii + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, iii + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, iii + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, iii + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, iii + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, iii + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, iii + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, iii + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iii + 36, 1)))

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
                    GoTo 2032

                Else
                    iii = iii + 1

                End If
            End If

        End While
2032:
        Br.Abort()

        ' Success resets the error count, so the 10-retry limit applies per record, not per whole
        ' read.
        If Od17 = CRC_H And Od18 = CRC_L Then
            LicznikBledow = "0"
            '-----------koniec--------
        Else    'jesli z jakiegos powodu CRC nie pasuje to skocz na poczatek petli

            If LicznikBledow < 10 Then
                ' The socket on port 1007 is recreated before resending the same address, with a
                ' one-second pause.
                Client.Close()
                Sleep(1000)
                Client = New System.Net.Sockets.UdpClient(1007)
                LicznikBledow = LicznikBledow + 1
                Tasma.Value = LicznikBledow
                GoTo 2001
            Else
                ' After ten failed retries the read ends with the error flag set and a fresh
                ' client left in Client.
                Blad_Odczytu_Danych = "tak"
                Client.Close()
                Client = New System.Net.Sockets.UdpClient(1007)
                Exit Sub

            End If

        End If
        Tasma.Value = 0

        ' Reading stops when pairs 4–7 are all "00", but only once at least DoOdczytania records
        ' have been counted.
        If Od4A & Od5A & Od6A & Od7A = "00000000" And RekordLAN >= CInt(DoOdczytania.Text) Then
            GoTo 2050
        End If

        RekordLAN = RekordLAN + 1
        Odczytanych.Text = RekordLAN
        Odczytanych.Refresh()

        ' Month+100 gives a fixed two-digit month, e.g. 1 gives "101" and then "01". In January,
        ' Od8A is decremented when Od9A is "12", e.g. "05" becomes "04". A non-numeric Od8A raises
        ' an error and jumps to 2099.
        If Mid(CStr(Dzis.Month + 100), 2, 2) = "01" Then
            If Od9A = "12" Then
                Od8A = CInt(Od8A) - 1
                If Len(Od8A) < 2 Then
                    Od8A = "0" & Od8A
                End If
            End If
        End If


        txtRekord.Text = CStr(Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A)
        txtRekord.Refresh()

        FileOpen(1, FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt", OpenMode.Append)
        ' Both files get pairs 1–16 only, without the CRC pairs.
        PrintLine(1, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A)
        FileClose(1)

        FileOpen(1, FolderPlikow & "\tmp.txt", OpenMode.Append)
        PrintLine(1, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A)
        FileClose(1)

        ' Each record advances the address by 8, carrying into Adres_HI. For example, LO 248
        ' becomes 256, so HI gains 1 and LO becomes 0.
        Adres_LO = Adres_LO + 8
        If Adres_LO = 256 Then
            Adres_HI = Adres_HI + 1
            Adres_LO = 0
        End If
        ' The read stops at address 127:0, which is 127×32 = 4064 records from zero.
        If Adres_HI = 127 And Adres_LO = 0 Then
            GoTo 2050
        End If

        GoTo 2001
2050:
        Tasma.Value = "0"
        Exit Sub
2099:
        ' This is reached by any runtime error. File 1 is closed in case the error happened while
        ' a file was open.
        Blad_Odczytu_Danych = "tak"
        FileClose(1)
        If Br IsNot Nothing Then Br.Abort()
        Tasma.Value = 0
    End Sub

End Class
End Namespace
