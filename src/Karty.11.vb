' Reads records from a networked device over UDP: each pass sends a 25-byte request for one memory
' address and waits up to about two seconds for a reply starting with EC. If the reply's checksum
' fails, the request is retried up to ten times. Each checked reply is shown on the form and
' appended to two text files. For device types starting with "E", the address then advances by 16
' until it reaches the end of memory or a blank record ends the read. Results pass through shared
' form fields: Od*, Przyszlo_LAN, CRC_H/CRC_L and Blad_Odczytu_Danych.
Imports System.Net
Imports System.Net.Sockets
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form



    Private Sub Czytanie_linii_LAN_X()
        '*****CZYTANIE KART WRZUCONYCH DO BR O NUMERZE IDENTYCZNYM jak NumerBR
        On Error GoTo Blad_Czytania

        ' Prefixing "a" makes Nothing and an empty string compare the same, so both count as
        ' missing.
        If "a" & AdresBR = "a" Then 'nie zdefiniowano adresu IP
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If


        ' The old client is closed first so its local port is free before a new UdpClient binds to
        ' PortBR.
        Client.Close()

        Client = New UdpClient(CType(PortBR, Integer))
        Tasma.Maximum = 11
        Tasma.Value = 0
        Dim odpowiedz As Byte()
        Dim bLicz As Short
        Dim Liczba_Kolejna As Integer

        Dim d As Threading.Thread
        Dim iMedia As Short = 0
        bLicz = 10
        Blad_Odczytu_Danych = "nie"
        ' Liczba_Kolejna counts the retries left for the current address. It resets to 10 after
        ' every good reply.
        Liczba_Kolejna = 10

        Tasma.Maximum = 4
        Tasma.Value = CStr("0")


        Adres_HHI = CStr("0")
        Adres_HI = CStr("0")
        Adres_LO = CStr("0")


Start2:
        ' Only Od1–Od18 are cleared here. Od19–Od25 keep their values from the previous pass.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""
        Dim bHea, c0, bHII, cHI, bLO As String 'Bajty
        Dim c1, c2, c3, c4, c5, c6, c7, c8, c9, c10, c11, c12, c13, c14, c15, c16 As String
        bHea = "EB"
        c0 = "00"
        c1 = "00" : c2 = "00" : c3 = "00" : c4 = "00" : c5 = "00" : c6 = "00" : c7 = "00" : c8 = "00" : c9 = "00" : c10 = "00" : c11 = "00" : c12 = "00" : c13 = "00" : c14 = "00" : c15 = "00" : c16 = "00"


BIBL:

        ' The three address bytes go into the request as hex text, most significant first.
        bHII = Dec_Hex(Adres_HHI)
        cHI = Dec_Hex(Adres_HI)
        bLO = Dec_Hex(Adres_LO)
        '.............................................
        LiczbaCCITTdoPoliczenia = bHea & "BB" & "58" & Dec_Hex(Ktora) & bHII & cHI & bLO & "00" & c0 & _
                 c1 & c2 & c3 & c4 & c5 & c6 & _
                c7 & c8 & c9 & c10 & c11 & c12 & _
                 c13 & c14 & c15 & c16

        '..........CRC+............................
        Call LICZENIE_CCITT_ZALVANIX()


        ' The checksum is computed while c15 and c16 are still "00". It then replaces them, so the
        ' request's last two bytes carry it.
        c15 = Dec_Hex(CRC_H)
        c16 = Dec_Hex(CRC_L)

        '.............................................
        Me.Refresh()
Ponow:

        Dim AS_STRING As String
        ' Each hex pair is turned back into one character. The string therefore holds the 25 raw
        ' request bytes in order.
        AS_STRING = Chr(Hex_Dec(bHea)) & Chr(Hex_Dec("BB")) & Chr(Hex_Dec("58")) & Chr(Hex_Dec(Dec_Hex(Ktora))) & Chr(Hex_Dec(bHII)) & Chr(Hex_Dec(cHI)) & Chr(Hex_Dec(bLO)) & Chr(Hex_Dec("00")) & Chr(Hex_Dec(c0)) & Chr(Hex_Dec(c1)) & Chr(Hex_Dec(c2)) & Chr(Hex_Dec(c3)) & Chr(Hex_Dec(c4)) & Chr(Hex_Dec(c5)) & Chr(Hex_Dec(c6)) & Chr(Hex_Dec(c7)) & Chr(Hex_Dec(c8)) & Chr(Hex_Dec(c9)) & Chr(Hex_Dec(c10)) & Chr(Hex_Dec(c11)) & Chr(Hex_Dec(c12)) & Chr(Hex_Dec(c13)) & Chr(Hex_Dec(c14)) & Chr(Hex_Dec(c15)) & Chr(Hex_Dec(c16))

        Dim ipEndPoint As New IPEndPoint(IPAddress.Parse(AdresBR), CType(PortBR, Integer))

        '.............................................
        Przyszlo_LAN = ""
        ' The receiver thread is started before the send, so a fast reply is not missed. The loop
        ' below waits for Przyszlo_LAN to pass 24 characters.
        d = New Threading.Thread(AddressOf Receivedata)
        d.IsBackground = True
        d.Start()
        '............................................

        Dim DaneWychodzace As Byte() = System.Text.Encoding.Default.GetBytes(AS_STRING)
        Client.Send(DaneWychodzace, DaneWychodzace.Length, ipEndPoint)



        CzasStart = DateAndTime.Timer
        ' Adding 86401 and taking Mod 86400 survives the midnight reset of Timer, at the cost of
        ' one extra second. Example: starting at 100 and now at 101.5 gives 2.5, so the loop keeps
        ' waiting; at 102 it gives 3 and stops. Starting at 86399 and now at 1 also gives 3.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3


            Application.DoEvents()

solutioN:
            ' Only a reply of 25 or more characters whose first byte is EC is decoded. Anything
            ' else keeps the loop waiting until the timeout.
            If Len(Przyszlo_LAN) > 24 Then

                'sprawdzenie komenda
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EC" Then
                    Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) 'HEADER
                    Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) 'komend
                    Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) 'str Rozkazowa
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


                    Od1 = Hex_Dec(Od1A) 'HEADER
                    Od2 = Hex_Dec(Od2A) 'komend
                    Od3 = Hex_Dec(Od3A) 'str Rozkazowa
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
                    '//////////////////////////////
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    Call LICZENIE_CCITT_ZALVANIX()
                    Exit Do

                Else

                End If
            End If
        Loop

        ' A mismatch, including a timeout with no decoded reply, retries the same address after
        ' one second. Once the count reaches 0, the read stops with the error flag set.
        If Od24A & Od25A <> Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then

            If Liczba_Kolejna = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Sub
            Else
                Liczba_Kolejna = Liczba_Kolejna - 1
                ' Progress runs from 0 to Maximum as retries are used up. For example, with
                ' Maximum 4 and 5 retries left, the bar shows 4*5\10 = 2.
                Tasma.Value = (Tasma.Maximum * (10 - Liczba_Kolejna)) \ 10
                Sleep(1000)
                GoTo Start2
            End If

        Else
            Liczba_Kolejna = 10
            Tasma.Value = 0
        End If


        ' Reading stops once all three hold: the command byte's first hex digit is E, bytes 7 to
        ' 13 are all zero, and the count has reached DoOdczytania.
        If Mid(Od2A, 1, 1) = "E" And Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A = "00000000000000" And iMedia >= CType(DoOdczytania.Text, Integer) Then Exit Sub
        iMedia = iMedia + 1
        Odczytanych.Text = CStr(CInt(iMedia))

        Odczytanych.Refresh()


        txtRekord.Text = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A

        txtRekord.Refresh()

WriteTekst:

        ' Each record is appended as one hex line to the day's file and to tmp.txt. Each file is
        ' closed right away, so file numbers 1 and 2 are free again.
        FileOpen(1, FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt", OpenMode.Append)
        PrintLine(1, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
        FileClose(1)

        FileOpen(2, FolderPlikow & "\tmp.txt", OpenMode.Append)
        PrintLine(2, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
        FileClose(2)


        '................................................
Dalej:
        If Mid(TypBR, 1, 1) = "E" Then
            ' The address advances one 16-byte record with carry. For example, LO 240 becomes 256,
            ' which rolls over to HI+1 and LO 0.
            Adres_LO = Adres_LO + 16
            If Adres_LO = 256 Then
                Adres_HI = Adres_HI + 1 : Adres_LO = 0
                If Adres_HI = 256 Then Adres_HHI = Adres_HHI + 1 : Adres_HI = 0
            End If

            ' HHI 2, HI 0, LO 0 marks the end, after 131072 bytes, or 8192 records.
            If Adres_HHI = 2 And Adres_HI = 0 And Adres_LO = 0 Then
                Exit Sub
            Else
            End If

        Else

        End If

        ' For other device types the address is unchanged, so the same address is requested again.
        GoTo Start2

Blad_Czytania:
        Blad_Odczytu_Danych = "tak"
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub


End Class
End Namespace
