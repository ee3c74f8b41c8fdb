' Sets the clock of a device on the LAN over UDP. It builds a 25-byte frame holding the current
' time as BCD bytes, sends it to AdresBR:PortBR, and then polls the shared Przyszlo_LAN string for
' a reply. A reply is accepted if it starts with 0xEB and its last two bytes match the checksum of
' its first 23. Frames are built and checked as strings of hex pairs through Dec_Hex, Hex_Dec and
' LICZENIE_CCITT_ZALVANIX, which returns its result in CRC_H and CRC_L. Failed attempts are resent
' while Tasma shows progress, and the outcome is left in Blad_Odczytu_Danych.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Ustaw_Czas_LAN_X()
        ' Errors are skipped and execution moves to the next statement, so a failed bind or send
        ' only shows up as a reply that never arrives and leads to the retry path.
        On Error Resume Next
        ' Prefixing "a" makes both Nothing and an empty string compare equal to "a", so a single
        ' test catches either one.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", 16, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", 16, "Zalvanix")
            Exit Sub
        End If
        Client.Close()
        ' The old client is closed first so its port is released, and the new one listens on the
        ' same port number the frame is sent to.
        Client = New UdpClient(CInt(PortBR))
        ' Success leaves this at "nie"; only running out of retries changes it to "tak".
        Blad_Odczytu_Danych = "nie"
        Dim ODP As Byte()
        Dim IleProbProgram As Integer
        ' Holds the retries left. Attempts run while it is 4, 3, 2, 1 and 0, so up to five frames
        ' are sent, and Tasma advances 1 to 4 between them.
        IleProbProgram = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
' Each retry jumps back here, so the reply fields are cleared and the frame is rebuilt with a
' fresh Date.Now.
PonawiajNadawanieLAN:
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
        Dim B As Date

        Dim Thread1 As Thread
        Dim sendEP As IPEndPoint
        Dim ZNACZNIK1 As String
        Dim ZNACZNIK2 As String
        Dim ROZKAZ As String
        Dim DANA As String
        Dim SEKUNDY As String
        Dim MINUTY As String
        Dim GODZINY As String
        Dim DZIEN_TYG As String
        Dim DZIEN As String
        Dim MIESIAC As String
        Dim ROK As String
        Dim Sekundy_Panelu_H As String
        Dim Sekundy_Panelu_L As String
        Dim Minuty_Panelu_H As String
        Dim Minuty_Panelu_L As String
        Dim Godziny_Panelu_H As String
        Dim Godziny_Panelu_L As String
        Dim Dzien_tyg_Panelu_H As String
        Dim Dzien_tyg_Panelu_L As String
        Dim Dzien_Panelu_H As String
        Dim Dzien_Panelu_L As String
        Dim Miesiac_Panelu_H As String
        Dim Miesiac_Panelu_L As String
        Dim Rok_Panelu_H As String
        Dim Rok_Panelu_L As String
        Dim Wzor As String

        B = Date.Now
        ZNACZNIK1 = "EB"
        ZNACZNIK2 = "BB"
        ROZKAZ = "51"
        DANA = Dec_Hex(Ktora)
        ' Adding 100 and taking two characters zero-pads the value: second 7 gives "107", which
        ' becomes "07". Hex_Dec later reads these decimal digits as hex, so minute 45 is sent as
        ' byte 0x45 (BCD).
        SEKUNDY = Mid(B.Second + 100, 2, 2)
        MINUTY = Mid(B.Minute + 100, 2, 2)
        GODZINY = Mid(B.Hour + 100, 2, 2)
        ' DayOfWeek counts Sunday as 0.
        DZIEN_TYG = Mid(B.DayOfWeek + 100, 2, 2)
        DZIEN = Mid(B.Day + 100, 2, 2)
        MIESIAC = Mid(B.Month + 100, 2, 2)
        ' Keeps the last two digits of the four-digit year.
        ROK = Mid(B.Year, 3, 2)
        Sekundy_Panelu_H = "00"
        Sekundy_Panelu_L = "00"
        Minuty_Panelu_H = "00"
        Minuty_Panelu_L = "00"
        Godziny_Panelu_H = "00"
        Godziny_Panelu_L = "00"
        Dzien_tyg_Panelu_H = "00"
        Dzien_tyg_Panelu_L = "00"
        Dzien_Panelu_H = "00"
        Dzien_Panelu_L = "00"
        Miesiac_Panelu_H = "00"
        Miesiac_Panelu_L = "00"
        Rok_Panelu_H = "00"
        Rok_Panelu_L = "00"
        ' The checksum covers all 25 bytes with the final two still "00"; the reply check below
        ' follows the same rule by appending "0000".
        LiczbaCCITTdoPoliczenia = ZNACZNIK1 & ZNACZNIK2 & ROZKAZ & DANA & SEKUNDY & MINUTY & GODZINY & DZIEN_TYG & DZIEN & MIESIAC & ROK & Sekundy_Panelu_H & Sekundy_Panelu_L & Minuty_Panelu_H & Minuty_Panelu_L & Godziny_Panelu_H & Godziny_Panelu_L & Dzien_tyg_Panelu_H & Dzien_tyg_Panelu_L & Dzien_Panelu_H & Dzien_Panelu_L & Miesiac_Panelu_H & Miesiac_Panelu_L & Rok_Panelu_H & Rok_Panelu_L
        LICZENIE_CCITT_ZALVANIX()
        ' The checksum replaces the final two zero bytes, high byte first.
        Rok_Panelu_H = Dec_Hex(CRC_H)
        Rok_Panelu_L = Dec_Hex(CRC_L)

        Me.Refresh()
        Wzor = Chr(Hex_Dec(ZNACZNIK1)) & Chr(Hex_Dec(ZNACZNIK2)) & Chr(Hex_Dec(ROZKAZ)) & Chr(Hex_Dec(DANA)) & Chr(Hex_Dec(SEKUNDY)) & Chr(Hex_Dec(MINUTY)) & Chr(Hex_Dec(GODZINY)) & Chr(Hex_Dec(DZIEN_TYG)) & Chr(Hex_Dec(DZIEN)) & Chr(Hex_Dec(MIESIAC)) & Chr(Hex_Dec(ROK)) & Chr(Hex_Dec(Sekundy_Panelu_H)) & Chr(Hex_Dec(Sekundy_Panelu_L)) & Chr(Hex_Dec(Minuty_Panelu_H)) & Chr(Hex_Dec(Minuty_Panelu_L)) & Chr(Hex_Dec(Godziny_Panelu_H)) & Chr(Hex_Dec(Godziny_Panelu_L)) & Chr(Hex_Dec(Dzien_tyg_Panelu_H)) & Chr(Hex_Dec(Dzien_tyg_Panelu_L)) & Chr(Hex_Dec(Dzien_Panelu_H)) & Chr(Hex_Dec(Dzien_Panelu_L)) & Chr(Hex_Dec(Miesiac_Panelu_H)) & Chr(Hex_Dec(Miesiac_Panelu_L)) & Chr(Hex_Dec(Rok_Panelu_H)) & Chr(Hex_Dec(Rok_Panelu_L))
        ' Cleared before the receiver starts, so the wait loop cannot match a reply left from an
        ' earlier attempt.
        Przyszlo_LAN = ""

        sendEP = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)

        ' Receivedata runs as a background thread, and the wait loop reads Przyszlo_LAN from this
        ' thread. A new thread is started on every attempt.
        Thread1 = New Thread(AddressOf Receivedata)
        Thread1.IsBackground = True
        Thread1.Start()

        ODP = Encoding.Default.GetBytes(Wzor)
        Client.Send(ODP, ODP.Length, sendEP)
        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and adding 86400 before Mod keeps the elapsed time
        ' positive across midnight. The extra 1 shortens the wait to about 2 s: starting at
        ' 86399.5 with Timer at 0.7 gives 2.2, so the loop continues.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' At least 25 characters and a first byte of 0xEB are needed before the reply is
            ' decoded.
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
                    ' Numeric copies of the reply bytes are left in the Od fields alongside the
                    ' hex strings.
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

                    ' This rebuilds the reply's first 23 bytes plus "0000", which mirrors how the
                    ' outgoing checksum was made, so CRC_H and CRC_L now describe the reply.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If
            End If
        Loop

        ' The reply is accepted only when its last two bytes equal that freshly computed checksum.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then GoTo CRC_Prawidlowe
        ' Comparing with "0" converts the string to a number, so the error is set only after the
        ' attempt made with zero retries left has failed.
        If IleProbProgram = "0" Then
            Blad_Odczytu_Danych = "tak"
            GoTo Proby_zakonczone

        End If

        ' Tasma then shows the attempts used: 4 retries left becomes 3, so the bar shows 1 of 4.
        IleProbProgram = IleProbProgram - 1

        Tasma.Value = Tasma.Maximum - IleProbProgram
        ' Sleep(500) pauses before the frame is resent.
        Sleep(500)
        GoTo PonawiajNadawanieLAN

Proby_zakonczone:
CRC_Prawidlowe:
        ' Both exit paths reset the progress bar here, and the caller tells them apart through
        ' Blad_Odczytu_Danych.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
