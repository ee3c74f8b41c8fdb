' Sends the current PC time to a device over UDP and retries until a valid reply arrives or the
' retries run out. Each attempt builds a 25-byte frame as hex text, fills its last two bytes with
' a CCITT checksum and sends it as raw characters. It then polls the shared reply buffer
' Przyszlo_LAN for about two seconds. A reply counts only if it starts with 0xEB and its last two
' bytes match a checksum recomputed over its first 23. The outcome is left in Blad_Odczytu_Danych
' ("nie" or "tak") and in the shared Od fields.
Imports System.Math
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading
Imports System.Text

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Needs KodPort.Text to hold a port number and AdresBR to hold an IP address. The same port is
    ''' used both for binding the local socket and for the target.
    ''' </summary>
    Private Sub Ustaw_Czas_LAN_X()
        ' Any runtime error, such as bad port text or an unparsable address, is skipped and
        ' execution goes on with the next statement.
        On Error Resume Next
        Client.Close()
        ' The socket is recreated on every call, so it is bound to whatever port is in
        ' KodPort.Text at that moment.
        Client = New UdpClient(CInt(KodPort.Text))
        ' Starts as "nie" and changes to "tak" only when every retry has failed.
        Blad_Odczytu_Danych = "nie"
        Dim wyslij As [Byte]()
        ' A starting value of 4 gives five sends in total, because the counter is checked at 4, 3,
        ' 2, 1 and 0 before the loop gives up.
        Dim Liczba_Prob As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            ' The reply fields are cleared on each attempt so that bytes left from an earlier
            ' reply cannot pass the checksum test below.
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
            Dim A_time As Date
            A_time = Date.Now
            Dim zgloszenie_ID As String = "EB"
            Dim Rozkaz_B1 As String
            Dim Rozkaz_B2 As String
            Dim Rozkaz_B3 As String
            Dim Rozkaz_B4 As String
            Dim Rozkaz_B5 As String
            Dim Rozkaz_B6 As String
            Dim Rozkaz_B7 As String
            Dim Rozkaz_B8 As String
            Dim Rozkaz_B9 As String
            Dim Rozkaz_B10 As String
            Dim Rozkaz_B11 As String
            Dim Rozkaz_B12 As String
            Dim Rozkaz_B13 As String
            Dim Rozkaz_B14 As String
            Dim Rozkaz_B15 As String
            Dim Nr_Pomieszczenia_Pozarowego As String = "51"
            Dim Ktora_grupa As String = Dec_Hex(Ktora)
            ' Adding 100 and keeping the last two digits zero-pads the value, so 7 s gives "07".
            ' Hex_Dec later reads those digits as hex, so 45 s is sent as byte 0x45, which is BCD.
            Dim Sekundy As String = Mid$(A_time.Second + 100, 2, 2)
            Dim Minuty As String = Mid$(A_time.Minute + 100, 2, 2)
            Dim Godzina As String = Mid$(A_time.Hour + 100, 2, 2)
            ' DayOfWeek counts from Sunday as 0, so Sunday is sent as "00".
            Dim Dzien_tygodnia As String = Mid$(A_time.DayOfWeek + 100, 2, 2)
            Dim Dzien As String = Mid$(A_time.Day + 100, 2, 2)
            Dim Miesiac As String = Mid$(A_time.Month + 100, 2, 2)
            ' Keeps the last two digits of the four-digit year.
            Dim Rok As String = Mid$(A_time.Year, 3, 2)
            Rozkaz_B1 = "BB"
            Rozkaz_B2 = "00"
            Rozkaz_B3 = "00"
            Rozkaz_B4 = "00"
            Rozkaz_B5 = "00"
            Rozkaz_B6 = "00"
            Rozkaz_B7 = "00"
            Rozkaz_B8 = "00"
            Rozkaz_B9 = "00"
            Rozkaz_B10 = "00"
            Rozkaz_B11 = "00"
            Rozkaz_B12 = "00"
            Rozkaz_B13 = "00"
            Rozkaz_B14 = "00"
            Rozkaz_B15 = "00"

            ' The frame is 25 bytes: ID, command, 51, group, seven time fields, then B2 to B15.
            ' The checksum is computed while B14 and B15 are still "00".
            LiczbaCCITTdoPoliczenia = zgloszenie_ID & Rozkaz_B1 & Nr_Pomieszczenia_Pozarowego & Ktora_grupa & Sekundy & Minuty & Godzina & Dzien_tygodnia & Dzien & Miesiac & Rok & Rozkaz_B2 & Rozkaz_B3 & Rozkaz_B4 & Rozkaz_B5 & Rozkaz_B6 & Rozkaz_B7 & Rozkaz_B8 & Rozkaz_B9 & Rozkaz_B10 & Rozkaz_B11 & Rozkaz_B12 & Rozkaz_B13 & Rozkaz_B14 & Rozkaz_B15
            LICZENIE_CCITT_ELARM()

            ' The computed checksum then replaces the two zero placeholder bytes at the end of the
            ' frame.
            Rozkaz_B14 = (Dec_Hex(CRC_H))
            Rozkaz_B15 = (Dec_Hex(CRC_L))

            Me.Refresh()

            Dim Wyswietlac_ELS As String
            ' Each hex pair becomes one character, so the string holds exactly the 25 frame bytes
            ' before it is encoded.
            Wyswietlac_ELS = Chr(Hex_Dec(zgloszenie_ID)) & Chr(Hex_Dec(Rozkaz_B1)) &
            Chr(Hex_Dec(Nr_Pomieszczenia_Pozarowego)) & Chr(Hex_Dec(Ktora_grupa)) &
            Chr(Hex_Dec(Sekundy)) & Chr(Hex_Dec(Minuty)) & Chr(Hex_Dec(Godzina)) &
            Chr(Hex_Dec(Dzien_tygodnia)) & Chr(Hex_Dec(Dzien)) & Chr(Hex_Dec(Miesiac)) & Chr(Hex_Dec(Rok)) & Chr(Hex_Dec(Rozkaz_B2)) &
            Chr(Hex_Dec(Rozkaz_B3)) & Chr(Hex_Dec(Rozkaz_B4)) & Chr(Hex_Dec(Rozkaz_B5)) &
            Chr(Hex_Dec(Rozkaz_B6)) & Chr(Hex_Dec(Rozkaz_B7)) & Chr(Hex_Dec(Rozkaz_B8)) &
            Chr(Hex_Dec(Rozkaz_B9)) & Chr(Hex_Dec(Rozkaz_B10)) & Chr(Hex_Dec(Rozkaz_B11)) &
            Chr(Hex_Dec(Rozkaz_B12)) & Chr(Hex_Dec(Rozkaz_B13)) & Chr(Hex_Dec(Rozkaz_B14)) & Chr(Hex_Dec(Rozkaz_B15))

            ' The buffer is cleared before sending so that only data arriving for this attempt is
            ' examined.
            Przyszlo_LAN = ""
            Dim Remote As New IPEndPoint(IPAddress.Parse(AdresBR), KodPort.Text)
            Dim RecivedData As Thread = New Thread(AddressOf Receivedata)
            RecivedData.IsBackground = True
            RecivedData.Start()
            wyslij = Encoding.Default.GetBytes(Wyswietlac_ELS)
            Client.Send(wyslij, wyslij.Length, Remote)
            ' Timer counts seconds since midnight. The wait condition adds 86401 and takes Mod
            ' 86400 so that it survives a wrap past midnight.
            CzasStart = DateAndTime.Timer
            ' The loop runs while elapsed + 1 < 3, giving about 2 s. For example, a start at
            ' 86399.5 and a now of 0.5 gives 2, so the loop still runs after 1 s has elapsed.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' Keeps the form responsive during the busy wait.
                Application.DoEvents()
                ' Waits for at least 25 characters and a leading 0xEB before decoding anything.
                If Len(Przyszlo_LAN) > 24 Then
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

                        ' The numeric copies give later code byte values alongside the hex text.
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

                        ' This mirrors how the frame was sent: the checksum covers bytes 1 to 23,
                        ' with zeros in place of the two checksum bytes.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A _
                         & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"

                        LICZENIE_CCITT_ELARM()
                        Exit Do
                    End If
                End If
            Loop

            ' A reply whose bytes 24 and 25 equal the recomputed CRC_H and CRC_L ends the retries
            ' successfully.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do
            ' The check happens before the decrement, so the fifth failed attempt sets the error
            ' flag.
            If Liczba_Prob = 0 Then Blad_Odczytu_Danych = "tak" : Exit Do
            Liczba_Prob = Liczba_Prob - 1
            ' Shows the number of failed attempts: 1 after the first failure, up to 4 after the
            ' fourth.
            Tasma.Value = Tasma.Maximum - Liczba_Prob
            ' Pauses before the frame is sent again.
            Sleep(500)

        Loop
        ' The progress bar is reset whether the call succeeded or failed.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
