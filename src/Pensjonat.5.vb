' Sends one 25-byte command frame over UDP to AdresBR:PortBR and waits briefly for a 25-byte
' answer. The frame is built as hex-pair strings in this order: a fixed EB BB 56 header, Ktora,
' AdrHI, AdrLO, the card bytes from Karta, four permission bytes from Uprawnienia, and seven 00
' bytes whose last two carry a CRC. Before each call to LICZENIE_CCITT_ZALVANIX the code sets
' LiczbaCCITTdoPoliczenia, and afterwards it reads CRC_H and CRC_L. The reply is polled from the
' shared Przyszlo_LAN string and split into the Od fields. It is reported as executed only if its
' last two bytes match a CRC recomputed over its first 23 bytes.
Imports ADODB
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

#Region "WYSLANIE NA ADRES LAN gdzie BR'1'"
    Private Sub Wpisz_na_adresie_LAN_X()
        ' With On Error Resume Next, any failing statement is skipped and execution continues with
        ' the next line; examples are closing a client, parsing the address or sending.
        On Error Resume Next
        Client.Close()
        Client = New UdpClient(CInt(PortBR))
        ' Prefixing "a" makes an empty AdresBR and a Nothing AdresBR both equal "a", so one test
        ' covers both cases.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' All Od fields are cleared first, so if no valid reply arrives, the final check sees
        ' empty Od24A and Od25A rather than bytes from an earlier exchange.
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

        Dim Buffer() As Byte
        Dim ThreadRec As Thread
        Dim LocalEP As IPEndPoint
        Dim D As String = "EB"
        Dim D1 As String
        Dim D2 As String
        Dim D3 As String
        Dim D4 As String
        Dim E As String = "BB"
        Dim F As String = "56"
        Dim G As String = Dec_Hex(Ktora)
        Dim H As String = Dec_Hex(AdrHI)
        Dim I As String = Dec_Hex(AdrLO)
        Dim J1 As String
        Dim J2 As String
        Dim J3 As String
        Dim J4 As String
        ' Karta holds hex digits, two per byte. Eight digits such as "0A1B2C3D" give J1..J4 =
        ' 0A,1B,2C,3D with D1..D4 = 00. Fourteen digits also fill D1..D3. Any other length sends
        ' FF in all eight card bytes.
        If Len(Karta) = 8 Then
            J1 = Mid(Karta, 1, 2)
            J2 = Mid(Karta, 3, 2)
            J3 = Mid(Karta, 5, 2)
            J4 = Mid(Karta, 7, 2)
            D1 = "00"
            D2 = "00"
            D3 = "00"
            D4 = "00"
        Else
            If Len(Karta) = 14 Then
                J1 = Mid(Karta, 1, 2)
                J2 = Mid(Karta, 3, 2)
                J3 = Mid(Karta, 5, 2)
                J4 = Mid(Karta, 7, 2)
                D1 = Mid(Karta, 9, 2)
                D2 = Mid(Karta, 11, 2)
                D3 = Mid(Karta, 13, 2)
                D4 = "00"
            Else
                J1 = "FF"
                J2 = "FF"
                J3 = "FF"
                J4 = "FF"
                D1 = "FF"
                D2 = "FF"
                D3 = "FF"
                D4 = "FF"
            End If
        End If

        ' The first eight hex digits of Uprawnienia become the four permission bytes L, M, N and
        ' O.
        Dim L As String = Mid(Uprawnienia, 1, 2)
        Dim M As String = Mid(Uprawnienia, 3, 2)
        Dim N As String = Mid(Uprawnienia, 5, 2)
        Dim O As String = Mid(Uprawnienia, 7, 2)
        Dim P As String = "00"
        Dim R As String = "00"
        Dim S As String = "00"
        Dim T As String = "00"
        Dim U As String = "00"
        Dim V As String = "00"
        Dim W As String = "00"
        ' The CRC is computed over all 25 bytes while V and W are still "00", and then V and W
        ' take the high and low CRC bytes. The reply check below uses the same zero-filled layout.
        LiczbaCCITTdoPoliczenia = D & E & F & G & H & I & J1 & J2 & J3 & J4 & D1 & D2 & D3 & D4 & L & M & N & O & P & R & S & T & U & V & W
        Call LICZENIE_CCITT_ZALVANIX()
        V = Dec_Hex(CRC_H)
        W = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Each hex pair becomes one character, so the string holds exactly one character per frame
        ' byte.
        Dim Wpisz As String = Chr(Hex_Dec(D)) & Chr(Hex_Dec(E)) & Chr(Hex_Dec(F)) & Chr(Hex_Dec(G)) & Chr(Hex_Dec(H)) & Chr(Hex_Dec(I)) _
                       & Chr(Hex_Dec(J1)) & Chr(Hex_Dec(J2)) & Chr(Hex_Dec(J3)) & Chr(Hex_Dec(J4)) _
                       & Chr(Hex_Dec(D1)) & Chr(Hex_Dec(D2)) & Chr(Hex_Dec(D3)) & Chr(Hex_Dec(D4)) _
                       & Chr(Hex_Dec(L)) & Chr(Hex_Dec(M)) & Chr(Hex_Dec(N)) & Chr(Hex_Dec(O)) _
                       & Chr(Hex_Dec(P)) & Chr(Hex_Dec(R)) & Chr(Hex_Dec(S)) & Chr(Hex_Dec(T)) & Chr(Hex_Dec(U)) _
                       & Chr(Hex_Dec(V)) & Chr(Hex_Dec(W))

        ' This is cleared before the receive thread starts, so the loop only sees data from this
        ' exchange.
        Przyszlo_LAN = ""

        LocalEP = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))
        ' The receiving thread is started before the send so that an answer arriving at once is
        ' not missed. As a background thread, it does not keep the process alive.
        ThreadRec = New Thread(AddressOf Receivedata)

        ThreadRec.IsBackground = True
        ThreadRec.Start()
        ' The one-character-per-byte string is turned back into the byte payload of the datagram.
        Buffer = System.Text.Encoding.Default.GetBytes(Wpisz)
        Client.Send(Buffer, Buffer.Length, LocalEP)
        ' Timer counts seconds since midnight, and the Mod keeps elapsed time positive across
        ' midnight. For example, with a start of 86399 and now at 0.5, (0.5 - 86399 + 86401) Mod
        ' 86400 = 2.5, which is still under 3. Because of the extra second, the wait lasts about
        ' two seconds.
        CzasStart = CInt(DateAndTime.Timer)
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while the UI thread polls Przyszlo_LAN.
            Application.DoEvents()
            ' Parsing needs at least 25 characters and a leading EB byte. Shorter data, or data
            ' with another first byte, keeps the loop waiting until the time runs out.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    ' Each reply byte is kept both as hex text in OdNA and as a number in OdN.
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
                    ' As with the request, the CRC is recomputed over bytes 1 to 23 with both CRC
                    ' positions zeroed. This overwrites the CRC_H and CRC_L values from the
                    ' request.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A _
                                            & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A _
                                            & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A _
                                            & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    Call LICZENIE_CCITT_ZALVANIX()
                    Exit While
                End If
            End If
        End While
        ' On timeout the loop ends without parsing, so the empty Od24A and Od25A are compared
        ' against the request's CRC instead.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            MsgBox("polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("polecenie nie zostało wykonane", MsgBoxStyle.Critical, "Zalvanix")
        End If
    End Sub
#End Region

End Class
End Namespace
