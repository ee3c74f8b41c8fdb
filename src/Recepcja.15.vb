' Sends one command frame over UDP to the address and port in ogolne_AdresBR and ogolne_PortBR,
' naming the selected passage (ogolne_Ktora), ogolne_KtoryGS, three two-character pieces of the
' stay date and the room number, then waits for a 25-byte reply whose last two bytes must match
' the CCITT CRC computed over the first 23. Outgoing and incoming checks both go through
' LICZENIE_CCITT_ZALVANIX, which reads the shared field LiczbaCCITTdoPoliczenia and leaves its
' result in CRC_H and CRC_L. A failed check triggers one retry via GoTo; after success or the
' final failure the progress bar, the table selection colours and the Ktora, KtoryGS and Autonumer
' fields are reset.
Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    ' na miejscu kasuje pin pokoju 
    Private Sub Klawisz_usun_PIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_usun_PIN.Click


        ' From here on any runtime error, such as a bad IP text in IPAddress.Parse or a failed
        ' Send, is skipped and execution continues with the next statement, so the routine always
        ' runs on to the reply check.
        On Error Resume Next

        ' Only passage numbers 0 to 199 are accepted; anything else shows an error and leaves
        ' before the socket is touched.
        If Len(ogolne_Ktora) > 0 AndAlso ogolne_Ktora < 200 And ogolne_Ktora >= 0 Then
            console.beep
        Else
            TerazMsgBox = True
            MsgBox("proszę wskazać przejście", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Prefixing "a" makes the test true both for an empty string and for Nothing, since
        ' concatenation treats Nothing as empty.
        If "a" & ogolne_AdresBR = "a" Then
            TerazMsgBox = True
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        If "a" & ogolne_PortBR = "a" Then
            TerazMsgBox = True
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The shared Client is closed and rebound to the same local port number that the frame is
        ' sent to.
        Client.Close()
        Client = New UdpClient(CInt(ogolne_PortBR))
        Blad_Odczytu_Danych = "nie"

        Dim MyByte() As Byte
        ' Retry counter, converted from the string "1": one retry is allowed, so at most two
        ' frames are sent.
        Dim Obok As Integer = "1"
        ' Progress runs 0 to 4: 2 after the frame is built, 4 on the retry.
        Tasma.Maximum = 4
        Tasma.Value = "0"

Petla_Pierwsza:
        ' Everything below the label runs again on each retry, so the reply fields are cleared to
        ' keep a previous attempt's bytes from being checked again.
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

        Dim MyThread As Thread
        Dim EndPoint As IPEndPoint
        Dim Dane_Send_LAN_Od1 As String = "EB"
        Dim Dane_Send_LAN_Od2 As String
        Dim Dane_Send_LAN_Od3 As String
        Dim Dane_Send_LAN_Od4 As String
        Dim Dane_Send_LAN_Od5 As String
        Dim Dane_Send_LAN_Od6 As String
        Dim Dane_Send_LAN_Od7 As String
        Dim Dane_Send_LAN_Od8 As String
        Dim Dane_Send_LAN_Od9 As String
        Dim Dane_Send_LAN_Od10 As String
        Dim Dane_Send_LAN_Od11 As String = "BB"
        Dim Dane_Send_LAN_Od12 As String
        Dim Dane_Send_LAN_Od13 As String
        Dim Dane_Send_LAN_Od14 As String
        Dim Dane_Send_LAN_Od15 As String
        Dim Dane_Send_LAN_Od16 As String
        Dim Dane_Send_LAN_Od17 As String
        Dim Dane_Send_LAN_Od18 As String = "69"
        ' Each field is a two-character hex text that later becomes one byte; the frame has 25
        ' fields: EB, BB, 69, passage, three date pieces, KtoryGS, two room pieces, eleven zero
        ' fields and two CRC fields.
        Dim Dane_Send_LAN_Od19 As String = Dec_Hex(ogolne_Ktora)

        'dane od 20 do 31
        Dim Dane_Send_LAN_Od20 As String = Mid(cboDaty_pobytu.Text, 3, 2)
        ' Takes characters 3-4, 6-7 and 9-10 of the date text; for a text laid out as 2024-05-17
        ' these are 24, 05 and 17.
        Dim Dane_Send_LAN_Od21 As String = Mid(cboDaty_pobytu.Text, 6, 2)
        Dim Dane_Send_LAN_Od22 As String = Mid(cboDaty_pobytu.Text, 9, 2)

        Dim Dane_Send_LAN_Od23 As String = Dec_Hex(ogolne_KtoryGS)

        ' The first four characters of the room number are split into two fields.
        Dim Dane_Send_LAN_Od24 As String = Mid(R_numer.Text, 1, 2)
        Dim Dane_Send_LAN_Od25 As String = Mid(R_numer.Text, 3, 2)

        Dim Dane_Send_LAN_Od26 As String = "00"
        Dim Dane_Send_LAN_Od27 As String = "00"
        Dim Dane_Send_LAN_Od28 As String = "00"
        Dim Dane_Send_LAN_Od29 As String = "00"
        Dim Dane_Send_LAN_Od30 As String = "00"
        Dim Dane_Send_LAN_Od31 As String = "00"
        Dim Dane_Send_LAN_Od32 As String = "00"
        Dim Dane_Send_LAN_Od33 As String = "00"
        Dim Dane_Send_LAN_Od34 As String = "00"
        Dim Dane_Send_LAN_Od35 As String
        Dim Dane_Send_LAN_Od36 As String
        Dim Dane_Send_LAN_Od37 As String
        Dim Dane_Send_LAN_Od38 As String
        Dim Dane_Send_LAN_Od39 As String
        Dim Dane_Send_LAN_Od40 As String

        ' zerowanie bufora PO188 wyliczanie crc

        Dane_Send_LAN_Od35 = "00"
        ' The CRC fields 39 and 40 must be "00" while the CRC is computed, and are overwritten
        ' with the result afterwards.
        Dane_Send_LAN_Od36 = "00"
        Dane_Send_LAN_Od37 = "00"
        Dane_Send_LAN_Od38 = "00"
        Dane_Send_LAN_Od39 = "00"
        Dane_Send_LAN_Od40 = "00"

        ' sklejenie stringa wysyłanie instrukcji
        LiczbaCCITTdoPoliczenia = Dane_Send_LAN_Od1 _
                                  & Dane_Send_LAN_Od11 _
                                  & Dane_Send_LAN_Od18 _
                                  & Dane_Send_LAN_Od19 _
                                  & Dane_Send_LAN_Od20 _
                                  & Dane_Send_LAN_Od21 _
                                  & Dane_Send_LAN_Od22 _
                                  & Dane_Send_LAN_Od23 _
                                  & Dane_Send_LAN_Od24 _
                                  & Dane_Send_LAN_Od25 _
                                  & Dane_Send_LAN_Od26 _
                                  & Dane_Send_LAN_Od27 _
                                  & Dane_Send_LAN_Od28 _
                                  & Dane_Send_LAN_Od29 _
                                  & Dane_Send_LAN_Od30 _
                                  & Dane_Send_LAN_Od31 _
                                  & Dane_Send_LAN_Od32 _
                                  & Dane_Send_LAN_Od33 _
                                  & Dane_Send_LAN_Od34 _
                                  & Dane_Send_LAN_Od35 _
                                  & Dane_Send_LAN_Od36 _
                                  & Dane_Send_LAN_Od37 _
                                  & Dane_Send_LAN_Od38 _
                                  & Dane_Send_LAN_Od39 _
                                  & Dane_Send_LAN_Od40
        ' The CRC covers the whole 25-field text with its last two fields zero; the incoming check
        ' below repeats this layout with "0000".
        LICZENIE_CCITT_ZALVANIX()
        Dane_Send_LAN_Od39 = Dec_Hex(CRC_H)
        Dane_Send_LAN_Od40 = Dec_Hex(CRC_L)

        ' wysylanie danych
        Me.Refresh()
        Tasma.Value = 2
        ' Each hex field becomes one character; Chr and Encoding.Default both use the system ANSI
        ' code page, so each character maps back to one byte on sending.
        Dim DANE_DO_WYSŁANIA As String = Chr(Hex_Dec(Dane_Send_LAN_Od1)) & Chr(Hex_Dec(Dane_Send_LAN_Od11)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od18)) & Chr(Hex_Dec(Dane_Send_LAN_Od19)) & Chr(Hex_Dec(Dane_Send_LAN_Od20)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od21)) & Chr(Hex_Dec(Dane_Send_LAN_Od22)) & Chr(Hex_Dec(Dane_Send_LAN_Od23)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od24)) & Chr(Hex_Dec(Dane_Send_LAN_Od25)) & Chr(Hex_Dec(Dane_Send_LAN_Od26)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od27)) & Chr(Hex_Dec(Dane_Send_LAN_Od28)) & Chr(Hex_Dec(Dane_Send_LAN_Od29)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od30)) & Chr(Hex_Dec(Dane_Send_LAN_Od31)) & Chr(Hex_Dec(Dane_Send_LAN_Od32)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od33)) & Chr(Hex_Dec(Dane_Send_LAN_Od34)) & Chr(Hex_Dec(Dane_Send_LAN_Od35)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od36)) & Chr(Hex_Dec(Dane_Send_LAN_Od37)) & Chr(Hex_Dec(Dane_Send_LAN_Od38)) _
        & Chr(Hex_Dec(Dane_Send_LAN_Od39)) & Chr(Hex_Dec(Dane_Send_LAN_Od40))

        ' Clearing the buffer before the receiver thread starts and the frame goes out keeps a
        ' leftover reply from being parsed as the answer to this command.
        Przyszlo_LAN = ""
        EndPoint = New IPEndPoint(IPAddress.Parse(ogolne_AdresBR), ogolne_PortBR)
        ' The receiver is started before Send so a quick reply is not missed; as a background
        ' thread it does not keep the process alive, and each attempt starts a new one.
        MyThread = New Thread(AddressOf Receivedata)
        MyThread.IsBackground = True
        MyThread.Start()
        MyByte = System.Text.Encoding.Default.GetBytes(DANE_DO_WYSŁANIA)
        Client.Send(MyByte, MyByte.Length, EndPoint)

        'czekanie an dane
        CzasStart = DateAndTime.Timer
        ' DateAndTime.Timer counts seconds since midnight; adding 86401 and taking Mod 86400 keeps
        ' the difference positive across midnight. Example: start 100.0, now 102.0 gives (2 +
        ' 86401) Mod 86400 = 3, so the loop ends about 2 seconds after the start.
        Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3

            ' Keeps the form responsive and lets other events run while the buffer is polled.
            Application.DoEvents()

            ' sprawdzanie czy doszły dane

            If Len(Przyszlo_LAN) > 24 Then
                ' przesuwanie danych z bufora do zmiennych

                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    ' A reply is taken only when more than 24 characters have arrived and the
                    ' first is EB; only the first 25 characters are read, as hex text and, below,
                    ' as numbers.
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

                    ' obliczanie CRC 

                    LiczbaCCITTdoPoliczenia = Od1A _
                                      & Od2A _
                                      & Od3A _
                                      & Od4A _
                                      & Od5A _
                                      & Od6A _
                                      & Od7A _
                                      & Od8A _
                                      & Od9A _
                                      & Od10A _
                                      & Od11A _
                                      & Od12A _
                                      & Od13A _
                                      & Od14A _
                                      & Od15A _
                                      & Od16A _
                                      & Od17A _
                                      & Od18A _
                                      & Od19A _
                                      & Od20A _
                                      & Od21A _
                                      & Od22A _
                                      & Od23A _
                                      & "0000"
                    ' The received CRC bytes 24 and 25 are replaced by "0000", matching how the
                    ' outgoing CRC was computed, so a correct reply gives CRC_H and CRC_L equal to
                    ' its own last two bytes.
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop


        ' If no EB reply came in time, Od24A and Od25A are still empty from the reset, and CRC_H
        ' and CRC_L still hold the values from the outgoing frame.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            MsgBox("polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            If Obok = 0 Then
                MsgBox("polecenie nie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                Obok = Obok - 1
                ' After the decrement Obok is 0, so the bar shows 4 of 4 during the retry.
                Tasma.Value = Tasma.Maximum - Obok
                Sleep(500)
                GoTo Petla_Pierwsza
            End If
        End If

        ' Reached after success or after the second failure; the early validation exits leave the
        ' form unchanged.
        Tasma.Value = 0
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Me.Refresh()
        ' Ktora, KtoryGS and Autonumer are set to these fixed values after every completed
        ' attempt, whether or not the command succeeded.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"

    End Sub

End Class
End Namespace
