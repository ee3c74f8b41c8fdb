' Reads a block of records from a device over UDP on port 1007, one record per request, and writes
' each one to today's report file and to tmp.txt. Each pass builds an 18-byte request frame from
' the S1–S16 fields and CRC_H/CRC_L, and sends it to the address in AdresBR. It then waits for the
' background thread Receivedata to collect reply text in Przyszlo_LAN, splits that text into the
' Od fields and compares the reply's last two bytes with CRC_H/CRC_L. A failed check retries the
' same address, and a passing one moves Adres_HI/Adres_LO on to the next record. The form's Tasma
' and counter controls show progress throughout.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.Math
Imports System.Object
Imports System.String

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


    Private Sub Czytanie_linii_LAN()
        Dim wysylka As String
        Dim ip_wysylka As IPEndPoint
        Dim ip_odbior As Thread
        Dim Bufor() As Byte

        ' A runtime error ends the reading, sets Blad_Odczytu_Danych to "tak" and is shown.
        On Error GoTo Blad_Czytania
        ' The old socket is closed first so that port 1007 is free when the new UdpClient binds to
        ' it.
        Client.Close()

        Client = New UdpClient(1007)
        Tasma.Value = 0
        Tasma.Maximum = 11

        ' iterator counts retries for the current address, and i counts the records accepted so
        ' far.
        Dim iterator As Integer = "0"
        Dim i As Short = 0
ponow:  S1 = 235
        S2 = 187
        S3 = 177
        S4 = Ktora
        S5 = 0
        S6 = 0
        S7 = 0
        S8 = 0
        S9 = 0
        S10 = 0
        S11 = 0
        S12 = 0
        S13 = 0
        Adres_HI = 0
        Adres_LO = 0


ponows:
        S14 = Adres_HI
        S15 = Adres_LO
        ' S16 is the byte sum mod 256. For example, 235+187+177 with Ktora=1 and both address
        ' bytes 0 gives 600 Mod 256 = 88.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        Call LICZENIE_CCITT()

        ' Every reply field is cleared on each pass, so values left from the previous record
        ' cannot take part in the CRC comparison when no reply arrives.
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
        Przyszlo_LAN = ""


        wysylka = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)
        ip_wysylka = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' The receive thread is started before Send so that it is already running when the reply
        ' comes back.
        ip_odbior = New Thread(AddressOf Receivedata)
        ip_odbior.IsBackground = True
        ip_odbior.Start()

        Bufor = Encoding.Default.GetBytes(wysylka)
        Client.Send(Bufor, Bufor.Length, ip_wysylka)

        Dim i1 As Integer = "0"
        CzasStart = System.Math.Round(DateAndTime.Timer)
        ' DateAndTime.Timer counts seconds since midnight, and the Mod keeps the wait short across
        ' midnight. For example, start 86399 and Timer 0.5 gives (0.5-86399+86401) Mod 86400 =
        ' 2.5, which is still inside the window.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()
            ' i1 is the scan offset, and it only moves once at least 36 characters past it have
            ' arrived. Each field is the Hex text of two consecutive characters, so a byte below
            ' 16 adds only one digit.
            If Len(Przyszlo_LAN) > 35 + i1 Then
                If Hex(Asc(Mid(Przyszlo_LAN, i1 + 1, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 2, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 3, 1))) = "EBC" Then
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 1, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 3, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 5, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 7, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 9, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 11, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 13, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 15, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 17, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 19, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 21, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 23, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 25, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 27, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 29, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 31, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 33, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, i1 + 35, 1))) + Hex(Asc(Mid(Przyszlo_LAN, i1 + 36, 1)))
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
                    Call LICZENIE_CCITT_HEX()
                    Exit While
                End If
                i1 = i1 + 1
            End If
        End While

        ip_odbior.Abort()


        ' On a mismatch the same address is requested again after a one-second pause on a fresh
        ' socket. After the tenth retry the read stops with Blad_Odczytu_Danych set to "tak".
        If Od17 = CRC_H And Od18 = CRC_L Then
            iterator = "0"
        Else
            If iterator >= 10 Then
                Blad_Odczytu_Danych = "tak"
                Client.Close()
                Client = New UdpClient(1007)
                Exit Sub
            Else
                Client.Close()
                Call Sleep(1000)
                Client = New UdpClient(1007)
                iterator = iterator + 1
                Tasma.Value = iterator
                GoTo ponows
            End If

        End If
        Tasma.Value = 0

        ' An all-zero Od4A–Od7A ends the read, but only after at least as many records as
        ' DoOdczytania asks for.
        If Od4A + Od5A + Od6A + Od7A = "00000000" And i >= CInt(DoOdczytania.Text) Then
            GoTo CALaZATRZYMANIAMG
        End If


        i = i + 1

        Odczytanych.Text = i
        Odczytanych.Refresh()
        ' Dzis.Month + 100 turns January into 101, and Mid takes "01" from it. In January, a
        ' record whose Od9A reads "12" has Od8A lowered by one and padded back to two digits.
        If Mid(Dzis.Month + 100, 2, 2) = "01" Then
            If Od9A = "12" Then
                Od8A = CInt(Od8A) - 1
                If Len(Od8A) < 2 Then Od8A = "0" & Od8A
            End If
        End If

        ' The display shows Od4A–Od18A, while the files receive Od1A–Od16A.
        txtRekord.Text = Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A
        txtRekord.Refresh()

        FileOpen(1, (FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt"), OpenMode.Append)

        PrintLine(1, Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A)

        FileClose(1)

        FileOpen(1, (FolderPlikow & "\tmp.txt"), OpenMode.Append)

        PrintLine(1, Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A)

        FileClose(1)
        ' Each record is 8 address units, so Adres_LO wraps after 32 records. For example, Hi=0,
        ' Lo=248 becomes Hi=1, Lo=0, and the read stops at Hi=127, Lo=0, which is after 4064
        ' records.
        Adres_LO = Adres_LO + 8
        If Adres_LO = 256 Then
            Adres_HI = Adres_HI + 1
            Adres_LO = 0
        End If
        If Adres_HI = 127 And Adres_LO = 0 Then
            GoTo CALaZATRZYMANIAMG
        End If
        GoTo ponows
CALaZATRZYMANIAMG:

CALaZATRZYMANIAGSUP:

        ' Both stop conditions arrive here, and the progress bar is reset before leaving.
        Tasma.Value = "0"
        Exit Sub

Blad_Czytania:
        Blad_Odczytu_Danych = "tak"
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

End Class
End Namespace
