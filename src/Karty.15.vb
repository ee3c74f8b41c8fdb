' Sends a 25-byte request frame over UDP to the address and port in AdresBR and PortBR, then waits
' for a 25-byte reply that begins with 0xEB and checks the reply's two trailing CRC bytes.
' Dec_Hex, Hex_Dec and LICZENIE_CCITT_ZALVANIX are used together: the frame is built as a hex
' string, and the CRC routine reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and
' CRC_L. The reply is read from the shared Przyszlo_LAN field, which is cleared before the
' Receivedata thread starts, and its bytes are left in the Od/OdA fields for callers.
' Blad_Odczytu_Danych is "tak" only after every attempt has failed.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    Private Sub Co_na_adresie_LAN_X()
        Dim data() As Byte
        ' Because of On Error Resume Next, any failing step, such as an unparsable address or a
        ' port that cannot be bound, does not stop the method; execution just continues with the
        ' next line.
        On Error Resume Next
        ' Prefixing "a" treats both Nothing and an empty string as missing, so neither case
        ' reaches the socket code.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim i As Integer
        ' The client is closed and then bound again to PortBR, so the local port is the same as
        ' the remote port.
        Client.Close()
        Client = New System.Net.Sockets.UdpClient(CInt(PortBR))
        Blad_Odczytu_Danych = "nie"
        ' The string "2" is converted to the integer 2. The retry check then gives three sends in
        ' total: i goes 2, 1, 0, and the failure flag is set only when i is already 0.
        i = "2"
Wyslij:
        ' Every reply field is cleared at the start of each attempt, so values from an earlier
        ' reply cannot survive into a retry.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0
        Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0
        Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0
        Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = ""
        Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = ""
        Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = ""
        Od25A = ""
        Dim EB As String
        Dim OdpZad As String
        Dim Dlug As String
        Dim Kto As String
        Dim AdrH As String
        Dim AdrL As String
        Dim UkH As String
        Dim UkL As String
        Dim Zariez As String
        Dim Dane1 As String
        Dim Dane2 As String
        Dim Dane3 As String
        Dim Dane4 As String
        Dim Dane5 As String
        Dim Dane6 As String
        Dim Dane7 As String
        Dim Dane8 As String
        Dim Dane9 As String
        Dim Dane10 As String
        Dim Dane11 As String
        Dim Dane12 As String
        Dim Dane13 As String
        Dim Dane14 As String
        Dim CRCH As String
        Dim CRCL As String

        EB = "EB"
        OdpZad = "BB"
        Dlug = "57"
        Kto = Dec_Hex(Ktora)
        AdrH = Dec_Hex(AdrHI)
        AdrL = Dec_Hex(AdrLO)
        UkH = "00"
        UkL = "00"
        Zariez = "00"
        Dane1 = "00"
        Dane2 = "00"
        Dane3 = "00"
        Dane4 = "00"
        Dane5 = "00"
        Dane6 = "00"
        Dane7 = "00"
        Dane8 = "00"
        Dane9 = "00"
        Dane10 = "00"
        Dane11 = "00"
        Dane12 = "00"
        Dane13 = "00"
        Dane14 = "00"
        CRCH = "00"
        CRCL = "00"
        ' The CRC is computed over the whole frame with the two CRC bytes still "00". The reply
        ' check below rebuilds its input the same way.
        LiczbaCCITTdoPoliczenia = EB & OdpZad & Dlug & Kto & AdrH & AdrL & UkH & UkL & Zariez & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & Dane8 & Dane9 & Dane10 & Dane11 & Dane12 & Dane13 & Dane14 & CRCH & CRCL
        LICZENIE_CCITT_ZALVANIX()
        CRCH = Dec_Hex(CRC_H)
        CRCL = Dec_Hex(CRC_L)
        Refresh()

        Dim Ramka_LAN As String
        ' Each two-digit hex value becomes one character, giving 25 characters. Encoding.Default
        ' then turns them into the bytes that are sent.
        Ramka_LAN = Chr(Hex_Dec(EB)) & Chr(Hex_Dec(OdpZad)) & Chr(Hex_Dec(Dlug)) & Chr(Hex_Dec(Kto)) & Chr(Hex_Dec(AdrH)) & Chr(Hex_Dec(AdrL)) & Chr(Hex_Dec(UkH)) & Chr(Hex_Dec(UkL)) &
            Chr(Hex_Dec(Zariez)) & Chr(Hex_Dec(Dane1)) & Chr(Hex_Dec(Dane2)) & Chr(Hex_Dec(Dane3)) & Chr(Hex_Dec(Dane4)) & Chr(Hex_Dec(Dane5)) & Chr(Hex_Dec(Dane6)) & Chr(Hex_Dec(Dane7)) & Chr(Hex_Dec(Dane8)) & Chr(Hex_Dec(Dane9)) & Chr(Hex_Dec(Dane10)) & Chr(Hex_Dec(Dane11)) & Chr(Hex_Dec(Dane12)) & Chr(Hex_Dec(Dane13)) & Chr(Hex_Dec(Dane14)) & Chr(Hex_Dec(CRCH)) & Chr(Hex_Dec(CRCL))

        ' Przyszlo_LAN is cleared before the receive thread starts, so only data that arrives
        ' after this send is examined.
        Przyszlo_LAN = ""
        Dim IPE As System.Net.IPEndPoint
        Dim Odebranie As Threading.Thread
        IPE = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        Odebranie = New Threading.Thread(AddressOf Receivedata) : Odebranie.IsBackground = True : Odebranie.Start()
        data = System.Text.Encoding.Default.GetBytes(Ramka_LAN)
        Client.Send(data, data.Length, IPE)

        CzasStart = DateAndTime.Timer
        ' DateAndTime.Timer counts seconds since midnight, and the modulo keeps the elapsed time
        ' correct across midnight. Because of the +86401, an elapsed time e gives e+1, so the loop
        ' runs while e < 2. For example, starting at 86399.5 and reading 0.5 gives 2, which ends
        ' the wait.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while this loop polls for the reply.
            Application.DoEvents()
            ' The reply is handled only once at least 25 characters have arrived and the first one
            ' is 0xEB. Other data is ignored until the wait ends.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = ("EB") Then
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
                    ' The input mirrors the request: the first 23 received bytes with "0000" in
                    ' place of the CRC. CRC_H and CRC_L therefore hold the value the reply should
                    ' carry.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit While
                End If
            End If
        End While
        ' If no valid reply arrived, Od24A and Od25A are still empty. The comparison then runs
        ' against the request's CRC that is still held in CRC_H and CRC_L.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            Exit Sub
        Else
            If i = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Sub
            Else
                i = i - 1
                ' Waits 300 ms before resending. Because of the jump back, the socket is not
                ' recreated.
                Sleep(300)
                GoTo Wyslij
            End If
        End If
    End Sub

End Class
End Namespace
