' Asks a locker controller over UDP which locker, and on what date, a PIN will open. The button
' handler clears the reply fields and builds a 25-byte request as hex text. It calls
' LICZENIE_CCITT_ZALVANIX on that text, takes CRC_H and CRC_L as the last two bytes, and sends the
' frame from a new UdpClient. A background Receivedata thread is started before the send, and the
' handler polls Przyszlo_LAN for about two seconds while pumping UI events. A reply starting with
' byte EB is split into per-byte fields and its checksum is recomputed the same way, then a
' message box shows the locker and date, or "error".
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

#Region "pola pensjonatu"
    ''' <summary>
    ''' Hex text of each reply byte, filled from Przyszlo_LAN. Od1A is byte 1 and Od25A is byte 25.
    ''' </summary>
    Dim Od1A As String
    Dim Od2A As String
    Dim Od3A As String
    Dim Od4A As String
    Dim Od5A As String
    Dim Od6A As String
    Dim Od7A As String
    Dim Od8A As String
    Dim Od9A As String
    Dim Od10A As String
    Dim Od11A As String
    Dim Od12A As String
    Dim Od13A As String
    Dim Od14A As String
    Dim Od15A As String
    Dim Od16A As String
    Dim Od17A As String
    Dim Od18A As String
    Dim Od19A As String
    Dim Od20A As String
    Dim Od21A As String
    Dim Od22A As String
    Dim Od23A As String
    Dim Od24A As String
    Dim Od25A As String
    ''' <summary>
    ''' Integer value of the same reply bytes, taken back from the OdNA text.
    ''' </summary>
    Dim Od1 As Integer
    Dim Od2 As Integer
    Dim Od3 As Integer
    Dim Od4 As Integer
    Dim Od5 As Integer
    Dim Od6 As Integer
    Dim Od7 As Integer
    Dim Od8 As Integer
    Dim Od9 As Integer
    Dim Od10 As Integer
    Dim Od11 As Integer
    Dim Od12 As Integer
    Dim Od13 As Integer
    Dim Od14 As Integer
    Dim Od15 As Integer
    Dim Od16 As Integer
    Dim Od17 As Integer
    Dim Od18 As Integer
    Dim Od19 As Integer
    Dim Od20 As Integer
    Dim Od21 As Integer
    Dim Od22 As Integer
    Dim Od23 As Integer
    Dim Od24 As Integer
    Dim Od25 As Integer
    ''' <summary>
    ''' Reply text with one character per received byte. It is cleared before the receive thread
    ''' starts and is polled by the wait loop.
    ''' </summary>
    Dim Przyszlo_LAN As String
    Dim AdresBR As String
    Dim PortBR As String
    Dim Ktora As Integer
    ''' <summary>
    ''' Checksum bytes read after each LICZENIE_CCITT_ZALVANIX call. They are used for the request
    ''' frame and then for checking the reply.
    ''' </summary>
    Dim CRC_H As Short
    Dim CRC_L As Short
    Dim CzasStart As Integer
    ''' <summary>
    ''' Hex-pair text handed to LICZENIE_CCITT_ZALVANIX. It must be set before every call.
    ''' </summary>
    Dim LiczbaCCITTdoPoliczenia As String
    ''' <summary>
    ''' Reservation inputs used as text. Only characters 3–4 of the year are sent.
    ''' </summary>
    Dim Rok_rezerwacji As String
    Dim Miesiac_rezerwacji As String
    Dim Dzien_rezerwacji As String
    Dim Numer_skrytki As String
    Dim Pin1 As String
    Dim Pin2 As String

#End Region

    Private Sub Klawisz_sprawdz_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_PIN.Click
        ' With On Error Resume Next, a failing statement is skipped and execution goes on at the
        ' next one, so the steps below never end the handler by throwing.
        On Error Resume Next

        Client.Close()
        ' The socket is rebuilt on each click, bound to the local port with the same number as
        ' PortBR.
        Client = New UdpClient(CInt(PortBR))
        ' Ktora becomes the single address byte, so only 0–199 is accepted.
        If Ktora >= 0 And Ktora < 200 Then
        Else
            MsgBox("proszę wskazać depozytor", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' Prefixing "a" makes the test true both when AdresBR is Nothing and when it is empty. The
        ' same trick is used for PortBR.
        If "a" & AdresBR = "a" Then
            MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If "a" & PortBR = "a" Then
            MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Resetting the reply fields means nothing from an earlier reply can be shown if this one
        ' never arrives.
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

        Dim bajty() As Byte
        Dim ReceivingThread As Thread
        Dim punktDocelowy As IPEndPoint

        Dim pocz As String = "EB"
        Dim flaga_komendy As String = "BB"
        Dim flaga2 As String = "6A"
        ' The address and locker number go through Dec_Hex. Year, month, day and the PIN pairs go
        ' in as their own text, so Rok_rezerwacji "2024" gives "24". Bytes 11–23 are zero padding,
        ' and 24–25 will hold the checksum.
        Dim adres_h As String = Dec_Hex(Ktora)
        Dim Rok As String = Mid$(Rok_rezerwacji, 3, 2)
        Dim Miesiac As String = Miesiac_rezerwacji
        Dim Dzien As String = Dzien_rezerwacji
        Dim skrytka_h As String = Dec_Hex(Numer_skrytki)
        Dim Pin_A As String = Pin1
        Dim Pin_B As String = Pin2
        Dim Od11_h As String = "00"
        Dim Od12_h As String = "00"
        Dim Od13_h As String = "00"
        Dim Od14_h As String = "00"
        Dim Od15_h As String = "00"
        Dim Od16_h As String = "00"
        Dim Od17_h As String = "00"
        Dim Od18_h As String = "00"
        Dim Od19_h As String = "00"
        Dim Od20_h As String = "00"
        Dim Od21_h As String = "00"
        Dim Od22_h As String = "00"
        Dim Od23_h As String = "00"
        Dim Od24_h As String = "00"
        Dim Od25_h As String = "00"

        ' The checksum covers all 25 bytes with the two checksum bytes still "00". The reply check
        ' below builds its text in the same shape.
        LiczbaCCITTdoPoliczenia = pocz & flaga_komendy & flaga2 & adres_h & Rok & Miesiac & Dzien & skrytka_h _
        & Pin_A & Pin_B & Od11_h & Od12_h & Od13_h & Od14_h & Od15_h & Od16_h & Od17_h & Od18_h & Od19_h & Od20_h & Od21_h & Od22_h & Od23_h & Od24_h & Od25_h

        LICZENIE_CCITT_ZALVANIX()

        Od24_h = Dec_Hex(CRC_H)
        Od25_h = Dec_Hex(CRC_L)

        Refresh()

        ' Each hex pair becomes one character through Chr. The send step then turns the string
        ' into bytes with the system default encoding.
        Dim LiczbaDoWyslania As String = Chr(Hex_Dec(pocz)) & Chr(Hex_Dec(flaga_komendy)) & Chr(Hex_Dec(flaga2)) & Chr(Hex_Dec(adres_h)) & Chr(Hex_Dec(Rok)) & Chr(Hex_Dec(Miesiac)) & Chr(Hex_Dec(Dzien)) & Chr(Hex_Dec(skrytka_h)) _
        & Chr(Hex_Dec(Pin_A)) & Chr(Hex_Dec(Pin_B)) & Chr(Hex_Dec(Od11_h)) & Chr(Hex_Dec(Od12_h)) & Chr(Hex_Dec(Od13_h)) & Chr(Hex_Dec(Od14_h)) & Chr(Hex_Dec(Od15_h)) & Chr(Hex_Dec(Od16_h)) & Chr(Hex_Dec(Od17_h)) & Chr(Hex_Dec(Od18_h)) & Chr(Hex_Dec(Od19_h)) & Chr(Hex_Dec(Od20_h)) & Chr(Hex_Dec(Od21_h)) & Chr(Hex_Dec(Od22_h)) & Chr(Hex_Dec(Od23_h)) & Chr(Hex_Dec(Od24_h)) & Chr(Hex_Dec(Od25_h))

        ' Przyszlo_LAN is cleared and the receiver started before the send, so a fast reply is not
        ' lost.
        Przyszlo_LAN = ""
        punktDocelowy = New IPEndPoint(IPAddress.Parse(AdresBR), CInt(PortBR))
        ReceivingThread = New Thread(AddressOf Receivedata)
        ReceivingThread.IsBackground = True
        ReceivingThread.Start()

        bajty = System.Text.Encoding.Default.GetBytes(LiczbaDoWyslania)
        Client.Send(bajty, bajty.Length, punktDocelowy)
        CzasStart = CInt(DateAndTime.Timer)

        ' Timer counts seconds since midnight, and CzasStart is rounded to a whole second. The
        ' +86401 and Mod 86400 keep the value equal to elapsed time plus 1, even across midnight.
        ' Example: with CzasStart = 86399 and Timer = 0.5, the value is 2.5, so the loop goes on.
        ' It stops once about two seconds have passed.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' DoEvents keeps the form responsive while the handler waits on the UI thread.
            System.Windows.Forms.Application.DoEvents()
            ' At least 25 characters are needed. A reply that does not start with EB is left
            ' alone, and the loop keeps waiting until the time runs out.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid$(Przyszlo_LAN, 1, 1))) = "EB" Then

                    Od1A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 1, 1)))
                    Od2A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 2, 1)))
                    Od3A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 3, 1)))
                    Od4A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 4, 1)))
                    Od5A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 5, 1)))
                    Od6A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 6, 1)))
                    Od7A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 7, 1)))
                    Od8A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 8, 1)))
                    Od9A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 9, 1)))
                    Od10A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 10, 1)))
                    Od11A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 11, 1)))
                    Od12A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 12, 1)))
                    Od13A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 13, 1)))
                    Od14A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 14, 1)))
                    Od15A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 15, 1)))
                    Od16A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 16, 1)))
                    Od17A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 17, 1)))
                    Od18A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 18, 1)))
                    Od19A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 19, 1)))
                    Od20A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 20, 1)))
                    Od21A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 21, 1)))
                    Od22A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 22, 1)))
                    Od23A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 23, 1)))
                    Od24A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 24, 1)))
                    Od25A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 25, 1)))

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

                    ' The reply checksum is recomputed over bytes 1–23 plus "0000", matching how
                    ' the request checksum was taken. Exit Do then leaves CRC_H and CRC_L holding
                    ' the reply's value.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A _
                    & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"

                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If
            End If
        Loop

        ' The reply is accepted only if its bytes 24–25 match the recomputed checksum and its
        ' bytes 10–11 equal the PIN that was sent.
        If (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) And (Od10A & Od11A = Pin1 & Pin2) Then
            ' A year byte of 99 means no date is shown. Otherwise the date is printed as "20"
            ' followed by the hex text of bytes 6–8, so the digits appear as they were sent, and
            ' the locker number is shown as the integer Od9.
            If Od6A = "99" Then
                MsgBox("PIN : " & Od10A & Od11A & vbCrLf & "otworzy skrytkę : " & Od9, MsgBoxStyle.Information, "Zalvanix")
            Else
                MsgBox("PIN : " & Od10A & Od11A & vbCrLf & "otworzy skrytkę : " & Od9 & vbCrLf & "w dniu : 20" & Od6A & "-" & Od7A & "-" & Od8A, MsgBoxStyle.Information, "Zalvanix")
            End If
        Else
            MsgBox("error", MsgBoxStyle.Critical, "Zalvanix")
        End If
        Refresh()
    End Sub

End Class
End Namespace
