' Sends one fixed 25-byte frame to the controller at address Ktora by UDP broadcast, waits for a
' checksummed reply, and on a valid reply writes "00000000" into that controller's column in every
' row of the hotel table. Both frames are checked with LICZENIE_CCITT_ELARM through the shared
' LiczbaCCITTdoPoliczenia, CRC_H and CRC_L fields. Each attempt starts a background Receivedata
' thread, and the wait loop polls Przyszlo_LAN. The Tasma progress bar tracks the retries, and up
' to five frames go out before the error is shown.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports ADODB

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits Form


    Private Sub X_Kasowanie_Kart()
        ' Any failing statement is skipped and the next one runs, so a bad port text or a failed
        ' send ends in the retries and the error message below. A database error is reported.
        On Error Resume Next

        Client.Close()
        ' A fresh UdpClient is bound to the port typed in KodPort, which is the same port the
        ' destination endpoint uses.
        Client = New System.Net.Sockets.UdpClient(CInt(KodPort.Text))
        Blad_Odczytu_Danych = "nie"
        Dim buf() As Byte

        ' licznik holds the retries left. Because the test for zero comes before the decrement,
        ' one run allows five sends, and the bar (maximum 4) is full on the last one.
        Dim licznik As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

login:
        ' The reply fields are reset on every attempt, so a failed attempt leaves no old reply for
        ' the checksum test.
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
        Od24A = ""
        Od25A = ""
        Przyszlo_LAN = ""

        ' The frame is two start bytes, a type byte, the card address, nineteen zero data bytes
        ' and two checksum bytes, each held as a hex pair.
        Dim StartA As String = "EB"
        Dim StartB As String = "BB"
        Dim JakieDane As String = "55"
        Dim Adres_Karty As String = Dec_Hex(Ktora)
        Dim DaneField1 As String = "00"
        Dim DaneField2 As String = "00"
        Dim DaneField3 As String = "00"
        Dim DaneField4 As String = "00"
        Dim DaneField5 As String = "00"
        Dim DaneField6 As String = "00"
        Dim DaneField7 As String = "00"
        Dim DaneField8 As String = "00"
        Dim DaneField9 As String = "00"
        Dim DaneField10 As String = "00"
        Dim DaneField11 As String = "00"
        Dim DaneField12 As String = "00"
        Dim DaneField13 As String = "00"
        Dim DaneField14 As String = "00"
        Dim DaneField15 As String = "00"
        Dim DaneField16 As String = "00"
        Dim DaneField17 As String = "00"
        Dim DaneField18 As String = "00"
        Dim DaneField19 As String = "00"
        ' The initialisers run again whenever a retry jumps back to login, so the checksum is
        ' computed with zeroed checksum slots each time. This matches the "0000" used when
        ' checking the reply.
        Dim DaneField23 As String = "00"
        Dim DaneField24 As String = "00"
Dane:
        ' The hex pairs are concatenated for LICZENIE_CCITT_ELARM, and its result is read back
        ' from CRC_H and CRC_L.
        LiczbaCCITTdoPoliczenia = StartA & StartB & JakieDane & Adres_Karty & DaneField1 & DaneField2 & DaneField3 & DaneField4 & DaneField5 & DaneField6 & DaneField7 & DaneField8 & DaneField9 & DaneField10 & DaneField11 & DaneField12 & DaneField13 & DaneField14 & DaneField15 & DaneField16 & DaneField17 & DaneField18 & DaneField19 & DaneField23 & DaneField24
        Call LICZENIE_CCITT_ELARM()
        DaneField23 = Dec_Hex(CRC_H)
        DaneField24 = Dec_Hex(CRC_L)

        ' Repaints the form before the send and the blocking wait.
        Me.Refresh()

        ' Each hex pair becomes one character by its numeric value, and the string is then
        ' converted to bytes with Encoding.Default.
        Dim dane_do_wyslania As String = (Chr(Hex_Dec(StartA)) & Chr(Hex_Dec(StartB)) & Chr(Hex_Dec(JakieDane)) & Chr(Hex_Dec(Adres_Karty)) & Chr(Hex_Dec(DaneField1)) & Chr(Hex_Dec(DaneField2)) & Chr(Hex_Dec(DaneField3)) & Chr(Hex_Dec(DaneField4)) & Chr(Hex_Dec(DaneField5)) & Chr(Hex_Dec(DaneField6)) & Chr(Hex_Dec(DaneField7)) & Chr(Hex_Dec(DaneField8)) & Chr(Hex_Dec(DaneField9)) & Chr(Hex_Dec(DaneField10)) & Chr(Hex_Dec(DaneField11)) & Chr(Hex_Dec(DaneField12)) & Chr(Hex_Dec(DaneField13)) & Chr(Hex_Dec(DaneField14)) & Chr(Hex_Dec(DaneField15)) & Chr(Hex_Dec(DaneField16)) & Chr(Hex_Dec(DaneField17)) & Chr(Hex_Dec(DaneField18)) & Chr(Hex_Dec(DaneField19)) & Chr(Hex_Dec(DaneField23)) & Chr(Hex_Dec(DaneField24)))
        Dim sendEP As IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), KodPort.Text)
        ' Cleared right before the receive thread starts and the frame is sent, so the wait loop
        ' only tests data that arrives after this send.
        Przyszlo_LAN = ""
        Dim receiveThread As New Thread(AddressOf Receivedata)
        receiveThread.IsBackground = True
        receiveThread.Start()
        buf = Encoding.Default.GetBytes(dane_do_wyslania)
        Client.Send(buf, buf.Length, sendEP)

x1:
        CzasStart = DateAndTime.Timer
        ' 86401 is one day plus one second, so the expression equals elapsed seconds plus one and
        ' the wait ends after about 2 s. The Mod keeps this true when Timer wraps at midnight:
        ' start 86399.5 and now 0.5 gives (0.5-86399.5+86401) Mod 86400 = 2.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while polling.
            Application.DoEvents()
            ' The reply needs at least 25 characters. Asc reads only the first character of the
            ' Mid result, so this tests that the first byte is EB.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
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

                    ' The checksum is recomputed over the first 23 reply bytes with "0000" in the
                    ' checksum slots, the same way as for the sent frame.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    Call LICZENIE_CCITT_ELARM()
                    ' The loop exits on the first parsed reply, and a timeout also falls through
                    ' to the same check.
                    GoTo KONTROLA_CRC1
                End If
            End If
        Loop
KONTROLA_CRC1:

        ' Reply bytes 24 and 25 must equal the checksum just computed.
        If (Od24A & Od25A) = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then


            MsgBox("Pamięć kart została skasowana", MsgBoxStyle.Information, "Zalvanix")
            GoTo Wyj_Od_wyszuk_karty
        Else
            ' For a controller that never answers, licznik goes 4, 3, 2, 1, 0 after successive
            ' misses, and the fifth miss ends here.
            If licznik = 0 Then
                Blad_Odczytu_Danych = "tak"
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Wyj_Od_wyszuk_karty1
            End If
            licznik = licznik - 1
            ' The bar shows attempts used: after the first miss licznik is 3, giving 4-3 = 1.
            Tasma.Value = (Tasma.Maximum - licznik)
            Sleep(500)
            GoTo login
        End If

' This point is reached on success only: after the retries run out the database is left as it is,
' since the controller still holds its cards.
Wyj_Od_wyszuk_karty:

        ' Every row of the hotel table is visited in Lp order.
        Dim Licznik_na_razie As String = "SELECT * FROM hotel ORDER BY Lp"


        Dim ConKasa As New Connection
        ' From here on, errors jump to Blad_bazy instead of being skipped, so database failures
        ' are shown with their description.
        On Error GoTo Blad_bazy
        ConKasa.Open(string_bazy)

        Dim PytanieKasa As New Recordset
        PytanieKasa.ActiveConnection = ConKasa

        ' A static, optimistically locked recordset allows Update on each row.
        PytanieKasa.Open(Licznik_na_razie, ConKasa, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Dim Nr_karty_z_bazy As String = "0"
        Do Until PytanieKasa.State <> ADODB.ObjectStateEnum.adStateOpen OrElse PytanieKasa.EOF
            ' The column name is built from Ktora, so Ktora 3 gives L3, and the same column is
            ' used for every row.
            Nr_karty_z_bazy = "L" & Ktora & ""

            ' Each row is saved as it is changed, so rows updated before a failing Update keep
            ' their new value.
            PytanieKasa.Fields.Item(Nr_karty_z_bazy).Value = "00000000"
            PytanieKasa.Update()

            PytanieKasa.MoveNext()
        Loop
        PytanieKasa.Close()
        ConKasa.Close()
        Tasma.Value = 0
        ' Exit Sub skips the error message below.
        Exit Sub
Blad_bazy:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
' Both the database error path and the retry failure path end the method here.
Wyj_Od_wyszuk_karty1:
    End Sub
End Class
End Namespace
