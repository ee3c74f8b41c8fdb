' Handles the button that sends a PIN-entry command for the selected room over UDP and reports the
' device's answer in a message box. The click first runs a check routine and stops if it reports
' "tak" or "err". Otherwise it builds a 25-byte frame from hex strings, takes its CRC from
' LICZENIE_CCITT_ZALVANIX through the shared fields LiczbaCCITTdoPoliczenia, CRC_H and CRC_L, and
' sends it. It then polls Przyszlo_LAN while a background Receivedata thread runs, splits a reply
' into the shared Od fields, and checks it with the same CRC routine.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub Klawisz_wpisz_PIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_wpisz_PIN.Click

        ' Any runtime error, such as a bad address in ogolne_AdresBR, skips to the next statement,
        ' so a failure still ends in one of the closing message boxes.
        On Error Resume Next
        Sprawdzenie_czy_PIN_jest_juz_wpisany()
        ' The check routine leaves its result in Czy_PIN_juz_jest_wpisany. Any value other than
        ' "tak" or "err" lets the command go ahead.
        If Czy_PIN_juz_jest_wpisany = "tak" Then
            MsgBox("PIN został wpisany", 64, "Zalvanix")
            Exit Sub
        End If
        If Czy_PIN_juz_jest_wpisany = "err" Then
            MsgBox("Error - proszę powórzyć", 64, "Zalvanix")
            Exit Sub
        End If

        Client.Close()
        ' The new socket is bound to ogolne_PortBR, the same port the frame is sent to further
        ' down.
        Client = New System.Net.Sockets.UdpClient(CInt(ogolne_PortBR))

        ' Clearing the reply fields means bytes from an earlier click can't pass the final check
        ' when no new reply comes.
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

        Dim AdrDataggramA() As Byte
        Dim ReceiveThread As System.Threading.Thread
        Dim IPEndPointZmienna As System.Net.IPEndPoint
        Dim Wysylanie As String


        Dim Adr1 As String = "EB"

        Dim Prefix1 As String = "BB"

        Dim Funkcja As String = "68"
        ' Every field is a two-digit hex string that Hex_Dec turns back into one byte when the
        ' frame is built.
        Dim O_ktora As String = Dec_Hex(ogolne_Ktora)

        ' Takes characters 3-4, 6-7 and 9-10 of the selected stay-dates text and sends each pair
        ' as one byte.
        Dim O_kod1 As String = Mid(cboDaty_pobytu.Text, 3, 2)
        Dim O_kod2 As String = Mid(cboDaty_pobytu.Text, 6, 2)
        Dim O_kod3 As String = Mid(cboDaty_pobytu.Text, 9, 2)
        Dim O_kod4 As String = Dec_Hex(ogolne_KtoryGS)
        ' The room number text is split into two two-character pairs, giving two frame bytes.
        Dim O_nrpoka1 As String = Mid(R_numer.Text, 1, 2)
        Dim O_nrpoka2 As String = Mid(R_numer.Text, 3, 2)

        Dim O_dod1 As String = "00"
        Dim O_dod2 As String = "00"
        Dim O_dod3 As String = "00"
        Dim O_dod4 As String = "00"
        Dim O_dod5 As String = "00"
        Dim O_dod6 As String = "00"
        Dim O_dod7 As String = "00"
        Dim O_dod8 As String = "00"
        Dim O_dod9 As String = "00"

        Dim Prefix_PIN1 As String = "00"
        Dim Prefix_PIN2 As String = "00"
        Dim Prefix_PIN3 As String = "00"
        Dim Prefix_PIN4 As String = "00"
        Dim CRC1 As String = "00"
        Dim CRC2 As String = "00"

        ' The frame is hashed with CRC1 and CRC2 still "00", so the CRC covers 23 data bytes
        ' followed by two zero bytes. The reply is checked the same way further down.
        LiczbaCCITTdoPoliczenia = Adr1 & Prefix1 & Funkcja & O_ktora & O_kod1 & O_kod2 & O_kod3 & O_kod4 & O_nrpoka1 & O_nrpoka2 & O_dod1 & O_dod2 & O_dod3 & O_dod4 & O_dod5 & O_dod6 & O_dod7 & O_dod8 & O_dod9 & Prefix_PIN1 & Prefix_PIN2 & Prefix_PIN3 & Prefix_PIN4 & CRC1 & CRC2
        LICZENIE_CCITT_ZALVANIX()

        CRC1 = Dec_Hex(CRC_H)
        CRC2 = Dec_Hex(CRC_L)

        Me.Refresh()

        Tasma.Value = 2

        ' Builds 25 characters, one per field: 1+1+1+1+4+2+9+4+2. Encoding.Default turns them back
        ' into the 25 datagram bytes.
        Wysylanie = Chr(Hex_Dec(Adr1)) & Chr(Hex_Dec(Prefix1)) & Chr(Hex_Dec(Funkcja)) & Chr(Hex_Dec(O_ktora)) & Chr(Hex_Dec(O_kod1)) & Chr(Hex_Dec(O_kod2)) & Chr(Hex_Dec(O_kod3)) & Chr(Hex_Dec(O_kod4)) & Chr(Hex_Dec(O_nrpoka1)) & Chr(Hex_Dec(O_nrpoka2)) & Chr(Hex_Dec(O_dod1)) & Chr(Hex_Dec(O_dod2)) & Chr(Hex_Dec(O_dod3)) & Chr(Hex_Dec(O_dod4)) & Chr(Hex_Dec(O_dod5)) & Chr(Hex_Dec(O_dod6)) & Chr(Hex_Dec(O_dod7)) & Chr(Hex_Dec(O_dod8)) & Chr(Hex_Dec(O_dod9)) & Chr(Hex_Dec(Prefix_PIN1)) & Chr(Hex_Dec(Prefix_PIN2)) & Chr(Hex_Dec(Prefix_PIN3)) & Chr(Hex_Dec(Prefix_PIN4)) & Chr(Hex_Dec(CRC1)) & Chr(Hex_Dec(CRC2))

        ' Przyszlo_LAN is cleared before the receive thread starts, so the loop only looks at data
        ' that arrives after this send.
        Przyszlo_LAN = ""
        IPEndPointZmienna = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(ogolne_AdresBR), ogolne_PortBR)
        ReceiveThread = New System.Threading.Thread(AddressOf Receivedata)
        ReceiveThread.IsBackground = True
        ReceiveThread.Start()
        AdrDataggramA = System.Text.Encoding.Default.GetBytes(Wysylanie)
        Client.Send(AdrDataggramA, AdrDataggramA.Length, IPEndPointZmienna)

        CzasStart = CInt(DateAndTime.Timer)
        ' DateAndTime.Timer counts seconds since midnight. Adding 86401 and taking Mod 86400 keeps
        ' the elapsed count right across midnight. For example, a start of 86399 and a Timer of
        ' 0.5 give 2.5, so the loop goes on. The +1 offset makes the wait about two seconds, not
        ' three.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while this handler blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            ' The code waits for at least 25 characters, and the first one must be 0xEB, the
            ' address byte that was sent. A shorter or differently addressed reply keeps the loop
            ' waiting until the timeout.
            If Len(Przyszlo_LAN) > 24 Then
                'ogarniecie powrotu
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

                    ' The reply's CRC is recomputed over bytes 1-23 plus "0000", which overwrites
                    ' CRC_H and CRC_L. The comparisons below therefore check the reply, not the
                    ' sent frame.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If

        Loop

        ' Success needs reply bytes 10-11 to equal the room number text and reply bytes 24-25 to
        ' equal the recomputed CRC. A valid CRC with a different room number gives the critical
        ' "not entered" box. Anything else gives the retry error.
        If (Od10A & Od11A = R_numer.Text) And (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
            MsgBox("PIN został wpisany", 64, "Zalvanix")
        Else
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                MsgBox("PIN nie został wpisany", 16, "Zalvanix")
            Else
                MsgBox("Error - proszę powórzyć", 64, "Zalvanix")
            End If
        End If

        ' Resets the progress bar that was set to 2 before sending.
        Tasma.Value = 0

        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Me.Refresh()

    End Sub

End Class
End Namespace
