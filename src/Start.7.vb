' Sends a 25-byte command frame over UDP to AdresBR and PortBR, then waits for a 25-byte reply
' with a valid checksum, making up to five attempts. The frame is built from two-character hex
' fields taken from Ktora, AdrHI, AdrLO, Karta and Uprawnienia. LICZENIE_CCITT_ELARM checksums it
' through the shared LiczbaCCITTdoPoliczenia, CRC_H and CRC_L. Each attempt starts a Receivedata
' thread and polls Przyszlo_LAN for a reply. The last reply parsed is left in the Od fields.
Imports System.Windows
Imports System.Data.OleDb
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    Private Sub Wpisz_na_adresie_LAN_X()

        ' On Error Resume Next lets a bad port, an unparsable address or a failed send fall
        ' through to the next statement, so the attempt still reaches the reply check.
        On Error Resume Next

        If "a" & AdresBR = "a" Then MsgBox("nie został określony adres IP", vbCritical, "Zalvanix") : Exit Sub
        If "a" & PortBR = "a" Then MsgBox("nie został określony port", vbCritical, "Zalvanix") : Exit Sub


        ' The shared client is rebound to local port PortBR, the same number used as the remote
        ' port below, so replies to that port reach the new socket.
        Zmienne_publiczne.Client.Close()
        Zmienne_publiczne.Client = New UdpClient(CInt(PortBR))

        Dim data As [Byte]()

        ' "4" converts to 4, and attempts run with x at 4, 3, 2, 1 and 0, so there are at most
        ' five sends.
        Dim x As Integer = "4"


        Do
            ' Clearing the reply fields stops an earlier attempt's reply from passing the checksum
            ' test after the wait loop.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0
            Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = ""
            Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""


            Dim ReceiveThread As Thread
            Dim ipLocalEndPoint As IPEndPoint

            Dim Start_komendy As String = "EB" '8b
            Dim AdrBR1, AdrBR2, AdrBR3 As String
            Dim Part_2 As String = "BB" '8b
            Dim Nr_kol_1, CRC_R1, CRC_R2 As String
            Dim dlug As String = "56" '8b
            Dim Nr_kont As String '8b
            Dim AdrMod1, AdrMod2 As String
            Dim PoziomUprawnien, WykrocznikOn, WykrocznikOff, NrStrefy, XS As String
            Dim CRC1, CRC2, Rezerwa As String

            Nr_kont = Dec_Hex(Ktora)
            AdrMod1 = Dec_Hex(AdrHI)
            AdrMod2 = Dec_Hex(AdrLO)

            Dim CO_1, CO_2, CO_3, INCireNumber, IncireTYPE As String

            ' An 8-character Karta fills four bytes and zeroes four, a 14-character one fills
            ' seven and zeroes CRC2, and any other length sends FF in all eight; "A1B2C3D4" gives
            ' CO_1 "A1", CO_2 "B2", CO_3 "C3" and INCireNumber "D4".
            If Len(Karta) = 8 Then
                CO_1 = Mid(Karta, 1, 2) : CO_2 = Mid(Karta, 3, 2) : CO_3 = Mid(Karta, 5, 2)
                INCireNumber = Mid(Karta, 7, 2) : IncireTYPE = "00" : XS = "00" : CRC1 = "00" : CRC2 = "00"
            ElseIf Len(Karta) = 14 Then
                CO_1 = Mid(Karta, 1, 2) : CO_2 = Mid(Karta, 3, 2) : CO_3 = Mid(Karta, 5, 2)
                INCireNumber = Mid(Karta, 7, 2) : IncireTYPE = Mid(Karta, 9, 2) : XS = Mid(Karta, 11, 2) : CRC1 = Mid(Karta, 13, 2) : CRC2 = "00"
            Else
                CO_1 = "FF" : CO_2 = "FF" : CO_3 = "FF" : INCireNumber = "FF" : IncireTYPE = "FF" : XS = "FF" : CRC1 = "FF" : CRC2 = "FF"
            End If

            PoziomUprawnien = Mid(Uprawnienia, 1, 2)
            WykrocznikOn = Mid(Uprawnienia, 3, 2)
            WykrocznikOff = Mid(Uprawnienia, 5, 2)
            NrStrefy = Mid(Uprawnienia, 7, 2)
            Rezerwa = "00"
            AdrBR1 = "00" : AdrBR2 = "00" : AdrBR3 = "00"
            Nr_kol_1 = "00" : CRC_R1 = "00" : CRC_R2 = "00"


            ' CRC_R1 and CRC_R2 are still "00" here, so the checksum covers the frame with its
            ' last two bytes zeroed.
            LiczbaCCITTdoPoliczenia = Start_komendy & Part_2 & dlug & Nr_kont & AdrMod1 & AdrMod2 & CO_1 & CO_2 & CO_3 & INCireNumber & IncireTYPE & XS & CRC1 & CRC2 & PoziomUprawnien & WykrocznikOn & WykrocznikOff & NrStrefy & Rezerwa & AdrBR1 & AdrBR2 & AdrBR3 & Nr_kol_1 & CRC_R1 & CRC_R2

            LICZENIE_CCITT_ELARM()
            ' The result left in CRC_H and CRC_L becomes the frame's last two fields.
            CRC_R1 = Dec_Hex(CRC_H)
            CRC_R2 = Dec_Hex(CRC_L)

            Dim WysylanaKomenda As String = ""
            WysylanaKomenda = Chr(Hex_Dec(Start_komendy)) & Chr(Hex_Dec(Part_2)) & Chr(Hex_Dec(dlug)) & Chr(Hex_Dec(Nr_kont)) & Chr(Hex_Dec(AdrMod1)) & Chr(Hex_Dec(AdrMod2)) & Chr(Hex_Dec(CO_1)) & Chr(Hex_Dec(CO_2)) & Chr(Hex_Dec(CO_3)) & Chr(Hex_Dec(INCireNumber)) & Chr(Hex_Dec(IncireTYPE)) & Chr(Hex_Dec(XS)) & Chr(Hex_Dec(CRC1)) & Chr(Hex_Dec(CRC2)) & Chr(Hex_Dec(PoziomUprawnien)) & Chr(Hex_Dec(WykrocznikOn)) & Chr(Hex_Dec(WykrocznikOff)) & Chr(Hex_Dec(NrStrefy)) & Chr(Hex_Dec(Rezerwa)) & Chr(Hex_Dec(AdrBR1)) & Chr(Hex_Dec(AdrBR2)) & Chr(Hex_Dec(AdrBR3)) & Chr(Hex_Dec(Nr_kol_1)) & Chr(Hex_Dec(CRC_R1)) & Chr(Hex_Dec(CRC_R2))
            ' This is cleared before the receive thread starts, so the wait loop sees only data
            ' that arrives for this attempt.
            Przyszlo_LAN = ""

            ipLocalEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))

            ReceiveThread = New Thread(New ThreadStart(AddressOf Receivedata))

            ReceiveThread.IsBackground = True
            ReceiveThread.Start()

            data = System.Text.Encoding.Default.GetBytes(WysylanaKomenda)

            Zmienne_publiczne.Client.Send(data, data.Length, ipLocalEndPoint)
            CzasStart = CInt(DateAndTime.Timer)
            ' Timer counts seconds since midnight, and +86401 Mod 86400 handles the wrap: the
            ' value is 1 just after sending, so the wait lasts about two seconds, and a start at
            ' 86399 with a reading of 1 gives 3, which ends the loop.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' DoEvents keeps the form responsive while it polls Przyszlo_LAN.
                Application.DoEvents()

                ' More than 24 characters means a full 25-byte reply, and its first byte must
                ' equal the request's start byte.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) : Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) : Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) : Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) : Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) : Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) : Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) : Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) : Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) : Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))) : Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) : Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) : Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) : Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) : Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) : Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) : Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                        Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A) : Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A) : Od7 = Hex_Dec(Od7A) : Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A) : Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A) : Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A) : Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A) : Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A)

                        Od21 = Hex_Dec(Od21A) : Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A) : Od25 = Hex_Dec(Od25A)
                        ' The checksum is recomputed over the first 23 reply bytes plus two zero
                        ' bytes, the same way the request's checksum was taken.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ELARM()
                        Exit Do
                    End If
                End If


            Loop

            ' CRC_H and CRC_L here hold the last value LICZENIE_CCITT_ELARM produced, which is
            ' the reply's checksum only when a reply was parsed above.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            End If

            ' The method returns silently after the fifth failed check.
            If x = 0 Then
                Exit Sub
            End If

            x = x - 1
            ' After this pause the loop rebuilds and resends the frame and starts another receive
            ' thread.
            Sleep(500)
        Loop

    End Sub

End Class
End Namespace
