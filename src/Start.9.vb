' Sends one fixed 25-byte request frame over UDP and waits for a 25-byte reply whose CCITT
' checksum matches, retrying a few times. The request is first built as two-digit hex strings.
' LICZENIE_CCITT_ELARM reads LiczbaCCITTdoPoliczenia and leaves the checksum in CRC_H and CRC_L,
' which become the last two bytes. A background Receivedata thread runs while the method polls
' Przyszlo_LAN. A valid reply is split into the shared Od1A..Od25A hex strings and Od1..Od25
' integers.
Imports System.Net
Imports System.Threading
Imports System.Net.Sockets
Imports System.IO.Ports
Imports ADODB

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    Private Sub Co_na_adresie_LAN_X()
        ' Any failing statement, such as a bad port, a parse error or a send error, is skipped and
        ' execution continues with the next line.
        On Error Resume Next

        Dim PrzeslijStr As String
        ' Prefixing "a" makes an empty AdresBR and a Nothing AdresBR both compare equal to "a", so
        ' one test covers both.
        If ("a" & AdresBR) = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If ("a" & PortBR) = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The previous socket is closed before a new one is bound to the same local port, which is
        ' taken from PortBR.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        ' Licznik starts at 4 and is tested before it is decremented, so there are up to five
        ' attempts: the first plus four retries, each 500 ms apart.
        Dim Licznik As Integer = "4"
leci:
        ' Clears the reply fields so values left from an earlier attempt are never checked at
        ' Sprawdz_sume.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0
        Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0

        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0
        Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0

        Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0


        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""

        Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""

        Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""

        Dim EB As String = "EB", Bx, DL1x, DL2x, Ox, LA, HA, LB, HB, CSHx, CSLx As String
        Dim BB As String = "BB", CZx, D1x, D2x, D3x, CKx, CBx As String
        ' The frame starts with EB BB 57, followed by Ktora, AdrHI and AdrLO; every other field is
        ' 00.
        Dim CS1x As String = "57"
        Dim CA As String = CStr(Dec_Hex(Ktora))
        Dim CB As String = CStr(Dec_Hex(AdrHI))
        Dim CC As String = CStr(Dec_Hex(AdrLO))
        Dim CP As String = "00", UsPLC As String = "00", Odstep0 As String = "00"
        Bx = "00" : DL1x = "00" : DL2x = "00" : Ox = "00"
        LA = "00" : HA = "00" : LB = "00" : HB = "00"
        CSHx = "00" : CSLx = "00"
        CZx = "00" : D1x = "00" : D2x = "00" : D3x = "00" : CKx = "00" : CBx = "00"
        ' The checksum covers all 25 fields with CKx and CBx still "00"; the reply check at the
        ' end appends "0000" in the same way.
        LiczbaCCITTdoPoliczenia = EB & BB & CS1x & CA & CB & CC & CP & UsPLC & Odstep0 & Bx & DL1x & DL2x & Ox & LA & HA & LB & HB & CSHx & CSLx & CZx & D1x & D2x & D3x & CKx & CBx
        LICZENIE_CCITT_ELARM()


        CKx = CStr(Dec_Hex(CRC_H))
        CBx = CStr(Dec_Hex(CRC_L))

        Me.Refresh()
        ' Each hex pair becomes one character; Encoding.Default then turns the 25 characters into
        ' the bytes that are sent.
        PrzeslijStr = Chr(Hex_Dec(EB)) & Chr(Hex_Dec(BB)) & Chr(Hex_Dec(CS1x)) & Chr(Hex_Dec(CA)) & Chr(Hex_Dec(CB)) & Chr(Hex_Dec(CC))
        PrzeslijStr = PrzeslijStr & Chr(Hex_Dec(CP)) & Chr(Hex_Dec(UsPLC)) & Chr(Hex_Dec(Odstep0)) & Chr(Hex_Dec(Bx)) & Chr(Hex_Dec(DL1x))
        PrzeslijStr = PrzeslijStr & Chr(Hex_Dec(DL2x)) & Chr(Hex_Dec(Ox)) & Chr(Hex_Dec(LA)) & Chr(Hex_Dec(HA)) & Chr(Hex_Dec(LB)) & Chr(Hex_Dec(HB))
        PrzeslijStr = PrzeslijStr & Chr(Hex_Dec(CSHx)) & Chr(Hex_Dec(CSLx)) & Chr(Hex_Dec(CZx)) & Chr(Hex_Dec(D1x)) & Chr(Hex_Dec(D2x)) & Chr(Hex_Dec(D3x)) & Chr(Hex_Dec(CKx)) & Chr(Hex_Dec(CBx))
        ' Przyszlo_LAN is emptied before the new receive thread starts and before Send, so an
        ' earlier reply cannot pass the length test below.
        Przyszlo_LAN = ""
        Dim IP As New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))
        Dim AA = New Thread(AddressOf Receivedata)
        AA.IsBackground = True
        AA.Start()
        Dim V2() As Byte = System.Text.Encoding.Default.GetBytes(PrzeslijStr)
        Client.Send(V2, V2.Length, IP)
        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and the +86401 Mod 86400 handles the wrap. With 0 s
        ' elapsed the value is 1, so the window is about 2 s. If CzasStart is 86399.5 and Timer is
        ' 0.5, the value is 2 and the loop keeps waiting.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' The reply needs at least 25 characters and must start with 0xEB, the same first byte
            ' as the request.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    Od1A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))))
                    Od2A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))))
                    Od3A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))))
                    Od4A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))))
                    Od5A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))))
                    Od6A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1))))
                    Od7A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))))
                    Od8A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))))
                    Od9A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1))))
                    Od10A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))))
                    Od11A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))))
                    Od12A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1))))
                    Od13A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))))
                    Od14A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))))
                    Od15A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1))))
                    Od16A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))))
                    Od17A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))))
                    Od18A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1))))
                    Od19A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))))
                    Od20A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))))
                    Od21A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1))))
                    Od22A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))))
                    Od23A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))))
                    Od24A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1))))
                    Od25A = CStr(Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1))))
                    Od1 = CInt(Hex_Dec(Od1A)) : Od2 = CInt(Hex_Dec(Od2A)) : Od3 = CInt(Hex_Dec(Od3A)) : Od4 = CInt(Hex_Dec(Od4A))
                    Od5 = CInt(Hex_Dec(Od5A)) : Od6 = CInt(Hex_Dec(Od6A)) : Od7 = CInt(Hex_Dec(Od7A)) : Od8 = CInt(Hex_Dec(Od8A))
                    Od9 = CInt(Hex_Dec(Od9A)) : Od10 = CInt(Hex_Dec(Od10A))

                    Od11 = CInt(Hex_Dec(Od11A)) : Od12 = CInt(Hex_Dec(Od12A)) : Od13 = CInt(Hex_Dec(Od13A)) : Od14 = CInt(Hex_Dec(Od14A))
                    Od15 = CInt(Hex_Dec(Od15A)) : Od16 = CInt(Hex_Dec(Od16A)) : Od17 = CInt(Hex_Dec(Od17A)) : Od18 = CInt(Hex_Dec(Od18A))
                    Od19 = CInt(Hex_Dec(Od19A)) : Od20 = CInt(Hex_Dec(Od20A))

                    Od21 = CInt(Hex_Dec(Od21A)) : Od22 = CInt(Hex_Dec(Od22A)) : Od23 = CInt(Hex_Dec(Od23A)) : Od24 = CInt(Hex_Dec(Od24A))
                    Od25 = CInt(Hex_Dec(Od25A))

                    ' Only bytes 1 to 23 are hashed, with the two checksum bytes replaced by 0000.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()
                    GoTo Sprawdz_sume
                End If
            End If
        End While
Sprawdz_sume:
        ' The reply's last two bytes must equal the freshly computed CRC_H and CRC_L. If the wait
        ' ends with no valid reply, the check still runs before the next retry.
        If (Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then Exit Sub
        If Licznik = 0 Then Exit Sub
        Licznik = Licznik - 1
        Sleep(500)

        GoTo leci
    End Sub
End Class
End Namespace
