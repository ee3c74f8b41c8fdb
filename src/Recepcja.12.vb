' Sends a fixed 25-byte command frame over UDP for the selected room and waits for a checksummed
' reply, retrying when none is accepted. The frame holds three header bytes, the room number and
' the KtoryGS value in hex, zero bytes, and a two-byte checksum. LICZENIE_CCITT_ZALVANIX computes
' that checksum from the shared hex string LiczbaCCITTdoPoliczenia into CRC_H and CRC_L, both when
' sending and when checking a reply. Replies are read from the shared field Przyszlo_LAN while a
' background thread runs Receivedata. The outcome is kept in Blad_Odczytu_Danych, shown in a
' message box, and the Tasma progress bar tracks the retries.
Imports System
Imports System.Convert
Imports System.Text
Imports System.Math
Imports System.Net.Sockets
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Click handler that sends the command for the room in Ktora and reports whether a valid reply
    ''' came back.
    ''' </summary>
    Private Sub Klawisz_usun_wolny_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_wolny.Click
        Dim Bufer() As Byte
        Dim BHMM As Integer
        ' Any runtime error makes execution continue with the next statement, so a failed step
        ' never leaves this handler early.
        On Error Resume Next

        ' "999" in Ktora means no room is selected, so nothing is sent.
        If Ktora = "999" Then
            MsgBox("proszę wskazać pokój", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' The socket is closed and bound again to local port PortBR, the same port the frame is
        ' sent to.
        Client.Close()
        Client = New UdpClient(CInt(PortBR))

        Blad_Odczytu_Danych = "nie"
        Dim Numer_pokoju_hex As String
        Dim ile_sekund_opoznienia As String
        ile_sekund_opoznienia = "4"
        ' BHMM counts the retries left. Attempts are made with BHMM at 4, 3, 2, 1 and 0, so there
        ' are at most five sends.
        BHMM = ile_sekund_opoznienia
        Tasma.Maximum = 4
        Tasma.Value = "0"
        While 1 = 1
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

            ' numer pokoju w postaci hex
            Numer_pokoju_hex = Dec_Hex(Ktora)
            Dim Thread As System.Threading.Thread

            Dim EndPoint As System.Net.IPEndPoint
            Dim Komenda As String

            Dim t1, t2, t3, t4, t5, t6, t7, t8, t10, t11 As String
            Dim R1, R2, R3, R4, R5, R6 As String
            Dim t9 As String
            t9 = Dec_Hex(KtoryGS)
            t1 = "00"
            t2 = "00"
            t3 = "00"
            t4 = "00"
            t5 = "00"
            t6 = "00"
            t7 = "00"
            t8 = "00"
            t10 = "00"
            t11 = "00"
            R1 = "00"
            R2 = "00"
            R3 = "00"
            R4 = "00"
            R5 = "00"
            R6 = "00"
            ' The checksum is computed over all 25 bytes with the last two still "00". A reply is
            ' checked the same way further down, with "0000" in place of its checksum bytes.
            LiczbaCCITTdoPoliczenia = "EB" & "BB" & "66" & Numer_pokoju_hex & t9 & "00" & "00" & "00" & "00" & t1 & t2 & t3 & t4 & t5 & t6 & t7 & t8 & t10 & t11 & R1 & R2 & R3 & R4 & R5 & R6
            LICZENIE_CCITT_ZALVANIX()

            ' R5 and R6 are set before Komenda is built, so the frame that goes out carries the
            ' checksum in its last two bytes.
            R5 = Dec_Hex(CRC_H)
            R6 = Dec_Hex(CRC_L)

            Me.Refresh()

            Komenda = Chr(Hex_Dec("EB")) & Chr(Hex_Dec("BB")) & Chr(Hex_Dec("66")) & Chr(Hex_Dec(Numer_pokoju_hex)) & Chr(Hex_Dec(t9)) & Chr(Hex_Dec("00")) & Chr(Hex_Dec("00")) & Chr(Hex_Dec("00")) & Chr(Hex_Dec("00")) & Chr(Hex_Dec(t1)) & Chr(Hex_Dec(t2)) & Chr(Hex_Dec(t3)) & Chr(Hex_Dec(t4)) & Chr(Hex_Dec(t5)) & Chr(Hex_Dec(t6)) & Chr(Hex_Dec(t7)) & Chr(Hex_Dec(t8)) & Chr(Hex_Dec(t10)) & Chr(Hex_Dec(t11)) & Chr(Hex_Dec(R1)) & Chr(Hex_Dec(R2)) & Chr(Hex_Dec(R3)) & Chr(Hex_Dec(R4)) & Chr(Hex_Dec(R5)) & Chr(Hex_Dec(R6))
            ' The wait loop below reads Przyszlo_LAN, so it is emptied before sending. Otherwise a
            ' reply from an earlier attempt could be taken as the answer to this one.
            Przyszlo_LAN = ""
            EndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), CInt(PortBR))
            Thread = New System.Threading.Thread(AddressOf Receivedata)
            Thread.IsBackground = True
            Thread.Start()
            Bufer = Encoding.Default.GetBytes(Komenda)
            Client.Send(Bufer, Bufer.Length, EndPoint)
            CzasStart = DateAndTime.Timer
            ' Timer counts seconds since midnight, and the Mod 86400 handles the wrap past
            ' midnight. The extra 1 in 86401 makes the value elapsed+1. Start 100, now 100 gives
            ' 1; now 102 gives 3 and the wait stops. Start 86399, now 1 gives 3 as well, so each
            ' attempt waits about two seconds.
            While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' Keeps the form responsive during the busy wait.
                Application.DoEvents()
                ' A reply is accepted only if it has at least 25 characters and starts with byte
                ' EB. Anything shorter, or with another first byte, is ignored until the time runs
                ' out.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex$(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                        ' adres BR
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
                        ' The checksum is recomputed over the first 23 reply bytes plus "0000",
                        ' which leaves CRC_H and CRC_L ready for the comparison after the loop.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit While
                    End If
                End If
            End While

            ' Success needs the reply's last two bytes, as hex, to equal the recomputed checksum.
            ' If nothing was accepted, Od24A and Od25A are still empty from the reset at the top
            ' of the loop.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Blad_Odczytu_Danych = "nie" : GoTo Wyslano_Dobrze
            ' Only the fifth failed attempt, with BHMM at 0, ends the retries with an error.
            If BHMM = 0 Then Blad_Odczytu_Danych = "tak" : GoTo Wyslano_Dobrze

            BHMM = BHMM - 1
            ' The bar reaches 1, 2, 3 and 4 after the first four failed attempts.
            Tasma.Value = (Tasma.Maximum - BHMM)
            Sleep(500)
        End While
Wyslano_Dobrze:
        ' The bar is reset whichever way the loop ended, before the result is shown.
        Tasma.Value = 0
        If Blad_Odczytu_Danych = "nie" Then
            MsgBox("polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("błąd - proszę powtórzyć", MsgBoxStyle.Critical, "Zalvanix")
        End If
    End Sub
End Class
End Namespace
