' Sends one UDP request per stay date asking a controller to let a PIN open the selected passage,
' and checks each reply before moving to the next date. For each date the handler builds a 25-byte
' frame from fixed header bytes, the passage and output numbers, the date shown in cboDaty_pobytu
' and R_numer, and sends it with a checksum taken from CRC_H and CRC_L after
' LICZENIE_CCITT_ZALVANIX runs. A Receivedata thread is started before each send, and the handler
' polls Przyszlo_LAN for the answer. The ogolne_* selection fields must be set beforehand and are
' cleared only on success.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_PIN_wszystkie_dni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_PIN_wszystkie_dni.Click
        Dim odp
        On Error Resume Next
        Dim R_DATA_ As Date

        ' The passage number must be non-empty and below 200, since it is sent as one byte; it is
        ' cleared after a full run, so clicking again without choosing a passage stops here.
        If Len(ogolne_Ktora) > 0 AndAlso ogolne_Ktora < 200 Then
            ' ok
        Else
            MsgBox("proszę wskazać przejście", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If


        'ogolne_KtoryGS - to numer wyjścia w głównym sterowaniu
        odp = MsgBox("kod PIN będzie otwierał przejście:  " & ogolne_Ktory_pokoj, MsgBoxStyle.YesNo, "Zalvanix")
        ' 7 is the No result of MsgBox, so answering No sends nothing.
        If odp = 7 Then
            Exit Sub
        End If
        Client.Close()
        ' The socket is bound to local port ogolne_PortBR, the same port used as the destination
        ' below, so replies arrive on it.
        Client = New UdpClient(CInt(ogolne_PortBR))
        Dim thrLan As System.Threading.Thread
        Dim DataBuffer, DataBuffer2, DataBuffer3, DataBuffer4 As String
        Dim DataBuffer5, DataBuffer6 As String
        Dim DataBuffer7, DataBuffer8, DataBuffer9, DataBuffer10, DataBuffer11 As String
        Dim DataBuffer25 As String
        Dim DataBuffer30, DataBuffer32, DataBuffer33 As String
        Dim Dataelarm As String
        Dim KtoryDZien As Integer


        KtoryDZien = 0
        cboDaty_pobytu.BackColor = Color.LightSkyBlue
        ' One pass per item of cboDaty_pobytu: selecting index KtoryDZien changes
        ' cboDaty_pobytu.Text, which supplies that pass's date bytes, while the light blue colour
        ' marks the run in progress.
        Do
            cboDaty_pobytu.SelectedIndex = KtoryDZien
            cboDaty_pobytu.Refresh()
            ' Emptied every pass so that a date with no reply fails the echo and checksum test
            ' below instead of reusing the previous answer.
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

            Dim W0, W00, W01, W02, W03, W04, W05, W06, W07, W08 As String
            W0 = "EB"
            W00 = "BB"
            W01 = "68"
            W02 = Dec_Hex(ogolne_Ktora)
            R_DATA_ = R_data.Text
            ' Characters 3-4, 6-7 and 9-10 of the date text, which for yyyy-mm-dd text are the
            ' two-digit year, month and day; each pair goes through Hex_Dec and Chr, so it is sent
            ' as one byte whose hex form shows the same two digits.
            W03 = Mid(cboDaty_pobytu.Text, 3, 2)
            W04 = Mid(cboDaty_pobytu.Text, 6, 2)
            W05 = Mid(cboDaty_pobytu.Text, 9, 2)

            W06 = Dec_Hex(ogolne_KtoryGS)
            ' The four characters of R_numer.Text become two bytes, and the reply must carry them
            ' back in positions 10 and 11.
            W07 = Mid(R_numer.Text, 1, 2)
            W08 = Mid(R_numer.Text, 3, 2)

            DataBuffer30 = "00" 'Kod PIN bit - 1 wpisz kod PIN
            DataBuffer = "00"
            DataBuffer2 = "00"
            DataBuffer3 = "00"
            DataBuffer4 = "00"
            DataBuffer5 = "00"
            DataBuffer6 = "00"
            DataBuffer7 = "00"
            DataBuffer8 = "00"
            DataBuffer9 = "00"
            DataBuffer10 = "00"
            DataBuffer11 = "00"
            Dataelarm = "00"
            DataBuffer32 = "00" '00000100 bit uszej 0
            DataBuffer33 = "00"
            ' 25 hex pairs, the last two zero as placeholders for the checksum.
            LiczbaCCITTdoPoliczenia = W0 & W00 & W01 & W02 & W03 & W04 & W05 & W06 & W07 & W08 & DataBuffer30 & DataBuffer & DataBuffer2 & DataBuffer3 & DataBuffer4 & DataBuffer5 & DataBuffer6 & DataBuffer7 & DataBuffer8 & DataBuffer9 & DataBuffer10 & DataBuffer11 & Dataelarm & DataBuffer32 & DataBuffer33

            LICZENIE_CCITT_ZALVANIX() 'zapisuje na końcu sumę

            ' The checksum replaces the two placeholders, high byte first, before each pair is
            ' turned into one of the 25 characters actually sent.
            DataBuffer32 = Dec_Hex(CRC_H)
            DataBuffer33 = Dec_Hex(CRC_L)
            DataBuffer25 = Chr(Hex_Dec(W0)) & Chr(Hex_Dec(W00)) & Chr(Hex_Dec(W01)) & Chr(Hex_Dec(W02)) & Chr(Hex_Dec(W03)) & Chr(Hex_Dec(W04)) & Chr(Hex_Dec(W05)) & Chr(Hex_Dec(W06)) & Chr(Hex_Dec(W07)) & Chr(Hex_Dec(W08)) & Chr(Hex_Dec(DataBuffer30)) & Chr(Hex_Dec(DataBuffer)) & Chr(Hex_Dec(DataBuffer2)) & Chr(Hex_Dec(DataBuffer3)) & Chr(Hex_Dec(DataBuffer4)) & Chr(Hex_Dec(DataBuffer5)) & Chr(Hex_Dec(DataBuffer6)) & Chr(Hex_Dec(DataBuffer7)) & Chr(Hex_Dec(DataBuffer8)) & Chr(Hex_Dec(DataBuffer9)) & Chr(Hex_Dec(DataBuffer10)) & Chr(Hex_Dec(DataBuffer11)) & Chr(Hex_Dec(Dataelarm)) & Chr(Hex_Dec(DataBuffer32)) & Chr(Hex_Dec(DataBuffer33))
            ' Cleared so only a reply arriving after this send can end the wait loop.
            Przyszlo_LAN = ""

            Dim sending_point As New Net.IPEndPoint(IPAddress.Parse(ogolne_AdresBR), CInt(ogolne_PortBR))
            'Czekam na dane

            thrLan = New System.Threading.Thread(AddressOf Receivedata)
            ' Started before Send so an early reply is not missed; as a background thread it does
            ' not keep the application running.
            thrLan.IsBackground = True
            thrLan.Start()
            Dim recv_send_data As Byte()
            recv_send_data = System.Text.Encoding.Default.GetBytes(DataBuffer25)
            Client.Send(recv_send_data, recv_send_data.Length, sending_point)

            CzasStart = DateAndTime.Timer
            ' DateAndTime.Timer counts seconds since midnight, and the modulo keeps the difference
            ' right across midnight; started at 100 the loop runs while the time is below 102 (at
            ' 101.5, 1.5 + 86401 mod 86400 = 2.5), so it waits about two seconds.
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                Application.DoEvents()
                ' A reply is taken only when it has more than 24 characters and its first byte
                ' matches the first request header byte.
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


                        ' The checksum is recomputed over the first 23 reply bytes with the same
                        ' zero placeholder, so the reply's last two bytes can be compared with
                        ' CRC_H and CRC_L.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"

                        LICZENIE_CCITT_ZALVANIX() 'zapisuje na końcu sumę

                        Exit Do

                    End If
                End If
            Loop

            ' Any mismatch, including a timeout that left the fields empty, ends the whole run:
            ' dates already sent stay sent and the ogolne_* fields keep their values, so the click
            ' can be repeated.
            If (Od10A & Od11A = R_numer.Text) And (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                ' ok
            Else
                MsgBox("Error - proszę powórzyć", MsgBoxStyle.Information, "Zalvanix")
                Exit Sub
            End If

            KtoryDZien = KtoryDZien + 1
        Loop While cboDaty_pobytu.Items.Count > KtoryDZien

        cboDaty_pobytu.BackColor = Color.White
        cboDaty_pobytu.SelectedIndex = 0

        ' Clearing the selection forces the passage to be chosen again before the next run.
        ogolne_Ktora = ""
        ogolne_KtoryGS = ""
        ogolne_TypBR = ""
        ogolne_TransmBR = ""
        ogolne_AdresBR = ""
        ogolne_Ktory_pokoj = ""
        ogolne_PortBR = ""
        Me.Refresh()

        MsgBox("pin został wpisany", MsgBoxStyle.Information, "Zalvanix")
    End Sub

End Class
End Namespace
