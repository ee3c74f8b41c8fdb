' Handles the room-temperature button of the reception form. It builds a 25-byte request frame for
' the selected room, adds a check value computed by LICZENIE_CCITT_ZALVANIX into CRC_H and CRC_L,
' sends the frame over UDP to AdresBR:PortBR, and polls for a reply for about two seconds. A reply
' is accepted only if it starts with EB and its last two bytes match a check value recomputed over
' its first 23 bytes. Otherwise the request is resent, up to five frames in all, and the Tasma
' progress bar advances on each retry. Bytes 5 and 6 of the accepted reply choose the message
' about temperature and window state.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Office
Imports System.IO.Ports
Imports System.Windows.Forms.Form
Imports Hotel.Language

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_temperatura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_temperatura.Click
        ' Any runtime error here, such as a failing Close, address parse or send, is skipped and
        ' execution continues with the next statement.
        On Error Resume Next
        ' "999" is the no-room marker, and the frame needs a room number in byte 4.
        If Ktora = "999" Then
            MsgBox("proszę wskazać pokój", 16, "Zalvanix")
            Exit Sub
        End If
        ' The previous socket is closed first so that the new client can bind local port PortBR
        ' again.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(CInt(PortBR))
        Blad_Odczytu_Danych = "nie"


        Dim Ilosc_prob As Integer
        ' With 4 here, a failed reply is retried four times, so at most five frames are sent
        ' before the error message.
        Ilosc_prob = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
WYSYLAJ:
        ' These fields are cleared on every attempt so that bytes left over from an earlier reply
        ' cannot pass the check value comparison after the wait.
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

        Dim S1 As String
        Dim S2 As String
        Dim S3 As String
        Dim S4 As String
        Dim S5 As String
        Dim S6 As String
        Dim S7 As String
        Dim S8 As String
        Dim S9 As String
        Dim S10 As String
        Dim S11 As String
        Dim S12 As String
        Dim S13 As String
        Dim S14 As String
        Dim S15 As String
        Dim S16 As String
        Dim S17 As String
        Dim S18 As String
        Dim S19 As String
        Dim S20 As String
        Dim S21 As String
        Dim S22 As String
        Dim S23 As String
        Dim S24 As String
        Dim S25 As String


        ' Frame layout is header EB BB 67, then the room number, then KtoryGS, then zero padding,
        ' with bytes 24 and 25 reserved for the check value.
        S1 = "EB"
        S2 = "BB"
        S3 = "67"
        S4 = Dec_Hex(Ktora)
        S5 = Dec_Hex(KtoryGS)
        S6 = "00"
        S7 = "00"
        S8 = "00"
        S9 = "00"

        S10 = "00"
        S11 = "00"
        S12 = "00"
        S13 = "00"
        S14 = "00"
        S15 = "00"
        S16 = "00"
        S17 = "00"
        S18 = "00"
        S19 = "00"
        S20 = "00"
        S21 = "00"
        S22 = "00"
        S23 = "00"
        S24 = "00"
        S25 = "00"

        ' The check value is computed over all 25 bytes while the last two are still 00. A reply
        ' is checked the same way, with its last two bytes replaced by 0000.
        LiczbaCCITTdoPoliczenia = S1 & S2 & S3 & S4 & S5 & S6 & S7 & S8 & S9 & S10 & S11 & S12 & S13 & S14 & S15 & S16 & S17 & S18 & S19 & S20 & S21 & S22 & S23 & S24 & S25
        LICZENIE_CCITT_ZALVANIX()

        S24 = Dec_Hex(CRC_H)
        S25 = Dec_Hex(CRC_L)

        Me.Refresh()


        Dim Odpowiedz As String

        ' Each hex pair becomes one character of Odpowiedz. Encoding.Default then turns that
        ' string into the bytes sent.
        Odpowiedz = Chr(Hex_Dec(S1)) & Chr(Hex_Dec(S2)) & Chr(Hex_Dec(S3)) & Chr(Hex_Dec(S4)) _
        & Chr(Hex_Dec(S5)) & Chr(Hex_Dec(S6)) & Chr(Hex_Dec(S7)) & Chr(Hex_Dec(S8)) & Chr(Hex_Dec(S9)) & Chr(Hex_Dec(S10)) & Chr(Hex_Dec(S11)) _
        & Chr(Hex_Dec(S12)) & Chr(Hex_Dec(S13)) & Chr(Hex_Dec(S14)) & Chr(Hex_Dec(S15)) & Chr(Hex_Dec(S16)) & Chr(Hex_Dec(S17)) & Chr(Hex_Dec(S18)) _
        & Chr(Hex_Dec(S19)) & Chr(Hex_Dec(S20)) & Chr(Hex_Dec(S21)) & Chr(Hex_Dec(S22)) & Chr(Hex_Dec(S23)) & Chr(Hex_Dec(S24)) & Chr(Hex_Dec(S25))

        ' The wait loop only reads Przyszlo_LAN, so it is emptied first to keep an older reply
        ' from being taken for this one.
        Przyszlo_LAN = ""
        Dim RemoteIp As New IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        Dim nowy As New Thread(AddressOf Receivedata)
        ' As a background thread, Receivedata does not keep the application running after the form
        ' closes.
        nowy.IsBackground = True
        nowy.Start()
        Dim Data As Byte() = System.Text.Encoding.Default.GetBytes(Odpowiedz)
        Client.Send(Data, Data.Length, RemoteIp)
        CzasStart = Microsoft.VisualBasic.Timer
CzekajNaOdpowiedz:
        ' Timer counts seconds since midnight, and Mod 86400 keeps the difference valid across
        ' midnight. The extra second in 86401 makes the window about two seconds. For example,
        ' with CzasStart 100, at 101.9 the value is 2.9 and waiting continues, while at 102 it
        ' reaches 3 and stops.
        If (Microsoft.VisualBasic.Timer - CzasStart + 86401) Mod 86400 < 3 Then
            ' DoEvents keeps the form responsive while the loop polls.
            System.Windows.Forms.Application.DoEvents()
            ' At least 25 characters must have arrived. A reply not starting with EB is ignored
            ' and polling continues until the timeout.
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

                    ' This recomputes the check over the first 23 reply bytes plus 0000, mirroring
                    ' the sent frame. CRC_H and CRC_L now hold what reply bytes 24 and 25 must
                    ' equal.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    GoTo KONIEC_CZEKANIA
                End If
            End If
            GoTo CzekajNaOdpowiedz
        Else
            GoTo KONIEC_CZEKANIA
        End If

KONIEC_CZEKANIA:

        ' A timeout leaves Od24A and Od25A empty, so it normally fails this comparison and takes
        ' the retry path as well.
        If Od24A & Od25A <> Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            If Ilosc_prob = 0 Then
                Blad_Odczytu_Danych = "tak"
                Tasma.Value = 0
                MsgBox("błąd odczytu danych", 16, "Zalvanix")
                Exit Sub
            End If
            Ilosc_prob = Ilosc_prob - 1
            ' After the first failure Ilosc_prob is 3 and Tasma shows 1 of 4, and after the fourth
            ' failure it shows 4. A fifth failure ends with the error message.
            Tasma.Value = Tasma.Maximum - Ilosc_prob

            Sleep(500)
            GoTo WYSYLAJ
        End If


        Tasma.Value = 0
        ' FF in byte 5 means temperature control is off for this room. Otherwise byte 6 equal to
        ' 00 means the window is closed, and any other value means it is open. The temperature
        ' shown is Od5A, the reply byte in the hex form that Dec_Hex gives.
        If Od5A = "FF" Then
            MsgBox("funkcja regulacji temperatury w tym pokoju jest wyłączona", 64, "Zalvanix")
        Else
            If Od6A = "00" Then
                MsgBox("pokój " & Ktory_pokoj & "   " & "temperatura: " & Od5A & "    okno zamknięte", 64, "Zalvanix")
            Else
                MsgBox("pokój " & Ktory_pokoj & "   " & "temperatura: " & Od5A & "    OKNO OTWARTE", 64, "Zalvanix")
            End If
        End If
    End Sub
End Class
End Namespace
