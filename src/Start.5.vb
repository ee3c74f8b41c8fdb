Option Strict Off
Option Explicit On

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing F1 (key code 112) or Enter (13) runs the same login check as the read-PIN button.
    ''' Focus returns to the PIN box after any key, whether or not a check ran.
    ''' </summary>
    Private Sub Start_prog_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = 112 Or KeyCode = 13 Then
            Odczytaj_kod_oraz_sprawdz_wpisany()
        End If
        TextPin.Focus()
    End Sub

    Private Sub Klawisz_Recepcja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Recepcja.Click
        On Error Resume Next
        ' When the program-type code in RodzajProgramu_KOD is "54", the Pensjonat form opens
        ' instead of Recepcja. Either form is shown modally, so this handler waits until it is
        ' closed.
        If RodzajProgramu_KOD = "54" Then
            Pensjonat.ShowDialog()
        Else
            Recepcja.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without running the usual form closing events.
    ''' </summary>
    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        End
    End Sub

    ''' <summary>
    ''' Saves a new PIN for the row whose Lp the login check stored in Autonumer. Both entry boxes
    ''' must match, and the encoded PIN must not already appear in any hotel row. Only then is that
    ''' single row updated and the new-PIN panels hidden.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Pin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz_Pin.Click
        Dim Pinczy As String
        Dim Sql_pin As String
        Dim RsPin As ADODB.Recordset
        Dim ConPin As ADODB.Connection


        ' "0" means no duplicate has been seen; the scan below changes it to "powtarza" on the
        ' first clash.
        Pinczy = "0"
        If TextNowyPin.Text <> TextPowtorzPin.Text Then
            MsgBox("Kod i powtórzenie są różne", MsgBoxStyle.Critical, "Zalvanix")
            TextNowyPin.Text = ""
            TextNowyPin.Refresh()
            TextPowtorzPin.Text = ""
            TextPowtorzPin.Refresh()
            Exit Sub
        End If
        Sql_pin = "SELECT * FROM hotel ORDER BY Lp"
        ConPin = New ADODB.Connection
        ConPin.Open(string_bazy)
        RsPin = New ADODB.Recordset
        RsPin.ActiveConnection = ConPin
        RsPin.Open(Sql_pin, ConPin, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        Do While Not RsPin.EOF
            ' The comparison is made on the value produced by SzyfrowaniePin, because PinKod holds
            ' encoded PINs. Every row is scanned, including the user's own, so re-entering the
            ' current PIN also counts as a repeat.
            If ("P" & RsPin.Fields("PinKod").Value) = ("P" & SzyfrowaniePin(TextNowyPin.Text)) Then Pinczy = "powtarza"
            RsPin.MoveNext()
        Loop
        RsPin.Close()
        If Pinczy = "powtarza" Then
            TextNowyPin.Text = ""
            TextNowyPin.Refresh()
            TextPowtorzPin.Text = ""
            TextPowtorzPin.Refresh()
            MsgBox("Pin powtarza się, proszę wprowadzić inny", MsgBoxStyle.Critical, "Zalvanix")
        Else
            'Dodawanie zapisanie do bazy danych
            Sql_pin = "SELECT * FROM hotel WHERE [Lp] = " & CStr(Autonumer) & " ORDER BY Lp"
            ' This second recordset reuses the open connection and selects only the row found at
            ' login.
            RsPin = New ADODB.Recordset
            RsPin.ActiveConnection = ConPin
            RsPin.Open(Sql_pin, ConPin, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' The PIN is stored in the same encoded form that the login query and loop compare
            ' against.
            RsPin.Fields("PinKod").Value = SzyfrowaniePin(TextNowyPin.Text)
            RsPin.Update()
            RsPin.Close()
            RamkaNowyPin.Visible = False
            RamkaPIN.Visible = False
        End If
        ' The connection is closed on both branches, after the duplicate message or after the
        ' update.
        ConPin.Close()

    End Sub

    Private Sub Klawisz_Czytaj_Pin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj_Pin.Click
        On Error Resume Next
        Odczytaj_kod_oraz_sprawdz_wpisany()
    End Sub

    ''' <summary>
    ''' Login check that accepts either a typed PIN or a card read by the USB reader. The reader is
    ''' consulted only when the PIN box is empty. Card numbers shorter than 8 characters, or made
    ''' only of 8 or 14 zeros, are cleared. The SQL query is a broad prefilter, and the loop below
    ''' confirms which field really matches.
    ''' </summary>
    Private Sub Odczytaj_kod_oraz_sprawdz_wpisany()
        On Error Resume Next
        ' Resets the idle counter that TimerPinKod_Tick counts up, and clears the temporary-PIN
        ' flag before a new attempt.
        CzasPin = 0
        KodTymczasowy = "0"
        If Len(TextPin.Text) > 0 Then GoTo Kod_ok
        If Len(TextPin.Text) <= 0 Then
            ' The reader routine leaves the card number in the shared KartaX, which the query and
            ' the match loop both read.
            Call Czytnik_kart_USB_odczyt_karty()
            'Liczba cyfr na karcie musi być >= 8, karta 00000000
            If Len(KartaX) < 8 Or KartaX = "00000000" Or KartaX = "00000000000000" Then
                KartaX = ""
                GoTo Kod_ok
            End If
        End If
Kod_ok:

        Dim RsPin As ADODB.Recordset
        Dim ConPin As ADODB.Connection
        ConPin = New ADODB.Connection
        ConPin.Open(string_bazy)
        Dim Sql_pin As String = ""
        RsPin = New ADODB.Recordset
        RsPin.ActiveConnection = ConPin
        ' Quotes in both values are doubled before being placed inside the LIKE literals. Rows are
        ' ordered by Lp, so when several rows match, the lowest Lp is examined first.
        Sql_pin = "SELECT * FROM hotel WHERE [PinKod] LIKE '" & Replace(SzyfrowaniePin(TextPin.Text), "'", "''") & "' OR [PinKarta] LIKE '" & Replace(KartaX, "'", "''") & "' " & " ORDER BY Lp"
        RsPin.Open(Sql_pin, ConPin, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Znaleziono As Boolean = False
        Dim Zgodny As Boolean = False
        ' Znaleziono first means "the query returned rows"; inside the loop it means "the cursor
        ' is still on a row".
        Znaleziono = (RsPin.RecordCount > 0)
        Do While Znaleziono And Not Zgodny
            ' A row counts only if a field is non-empty and equals the input exactly. The "A"
            ' prefix makes an empty field equal to "A". For example, an empty PinKod with an empty
            ' PIN box gives "A" <> "A", which is False, so blank PINs never log in.
            Zgodny = (("A" & RsPin.Fields("PinKod").Value <> "A") And ("A" & RsPin.Fields("PinKod").Value = "A" & SzyfrowaniePin(TextPin.Text)) _
                Or ("A" & RsPin.Fields("PinKarta").Value <> "A") And ("A" & RsPin.Fields("PinKarta").Value = "A" & KartaX))
            ' When the last candidate fails, EOF turns Znaleziono False. The loop then ends and
            ' control reaches the wrong-PIN message. For that reason, Zgodny is always True in the
            ' inner branch below.
            If Not Zgodny Then RsPin.MoveNext() : Znaleziono = Not RsPin.EOF
        Loop
        If Znaleziono Then
            If Zgodny Then
                ' Osoba, StatusPin and Autonumer are shared state. Autonumer is what
                ' Klawisz_Zapisz_Pin_Click later uses to find the row to update.
                Osoba = RsPin.Fields("Nazwisko").Value
                StatusPin = RsPin.Fields("PinStatus").Value
                Autonumer = RsPin.Fields("Lp").Value
                ' Stopping the timer here keeps TimerPinKod_Tick from ending the program once a
                ' user is recognised.
                TimerPinKod.Enabled = False
                ' A stored PIN equal to the encoding of 1000 + Lp counts as temporary. For Lp 5,
                ' that is SzyfrowaniePin("1005"). Such a user is sent to the new-PIN panel and
                ' KodTymczasowy is set to "tymczasowy".
                If ("A" & RsPin.Fields("PinKod").Value) = ("A" & SzyfrowaniePin(CStr(1000 + CInt(RsPin.Fields("Lp").Value)))) Then
                    TimerPinKod.Enabled = False
                    RamkaPIN.Visible = False
                    RamkaNowyPin.Visible = True
                    RamkaNowyPin.Location = New Point(0, 0)
                    TextNowyPin.Focus()
                    KodTymczasowy = "tymczasowy"
                Else
                    RamkaPIN.Visible = False
                    TimerPinKod.Enabled = False
                    ' A regular PIN just hides the PIN panel and shows the logged-in name.
                    NapisZalogowany.Text = "zalogowany: " & Osoba
                End If
            End If
        Else
            MsgBox("Niewłaściwy kod PIN", MsgBoxStyle.Critical, "Zalvanix")
            ' The box is cleared only on failure; KartaX keeps its value until the next read.
            TextPin.Text = ""
            TextPin.Refresh()
        End If
        RsPin.Close()
        ConPin.Close()
        Me.Refresh()
        TextPin.Focus()
    End Sub

    ''' <summary>
    ''' Each tick adds one to CzasPin. When it passes 12, on the 13th tick since the last login
    ''' attempt, the application ends. Odczytaj_kod_oraz_sprawdz_wpisany resets the counter to 0.
    ''' </summary>
    Private Sub TimerPinKod_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPinKod.Tick
        ' WYLACZ PROGRAM
        On Error Resume Next
        CzasPin = CzasPin + 1
        If CzasPin > 12 Then
            TimerPinKod.Enabled = False
            End
        End If
    End Sub

    ''' <summary>
    ''' Reads and validates the elarminit.txt file. The result is "error", "czekaj" or "ok" in
    ''' Elarminit, with any failure text in Komunikat_int and decoded options in the Szyfr_* fields.
    ''' A missing local copy is looked for on drives A to R, skipping Q, and the first one found is
    ''' copied in.
    ''' </summary>
    Private Sub Zabezpieczenie_elarminit()
        On Error Resume Next
        ' Every early Exit Sub leaves Elarminit as "error" and the Szyfr_* fields as "0".
        ' Szyfr_Jezyk is not reset here.
        Elarminit = "error"

        Szyfr_Bazy = "0"
        Szyfr_Wersja = "0"
        Szyfr_Stanowisk = "0"
        Szyfr_Osob = "0"
        Szyfr_Przejsc = "0"

        'Jesli brak pliku elarminit na dysku lokalnym
        Dim Drive_C_I_Inne As System.IO.DriveInfo
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\Hotel\elarminit.txt") = False Then
            ' Each drive must report ready before the file is looked for. The first hit is copied
            ' into the Hotel folder, and control jumps to Ok_plik.
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("A:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("A:\elarminit.txt") = True Then
                    FileCopy("A:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("B:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("B:\elarminit.txt") = True Then
                    FileCopy("B:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("C:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("C:\elarminit.txt") = True Then
                    FileCopy("C:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("D:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("D:\elarminit.txt") = True Then
                    FileCopy("D:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("E:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("E:\elarminit.txt") = True Then
                    FileCopy("E:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("F:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("F:\elarminit.txt") = True Then
                    FileCopy("F:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("G:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("G:\elarminit.txt") = True Then
                    FileCopy("G:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("H:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("H:\elarminit.txt") = True Then
                    FileCopy("H:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("I:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("I:\elarminit.txt") = True Then
                    FileCopy("I:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("J:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("J:\elarminit.txt") = True Then
                    FileCopy("J:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("K:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("K:\elarminit.txt") = True Then
                    FileCopy("K:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("L:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("L:\elarminit.txt") = True Then
                    FileCopy("L:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("M:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("M:\elarminit.txt") = True Then
                    FileCopy("M:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("N:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("N:\elarminit.txt") = True Then
                    FileCopy("N:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("O:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("O:\elarminit.txt") = True Then
                    FileCopy("O:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("P:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("P:\elarminit.txt") = True Then
                    FileCopy("P:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Drive_C_I_Inne = My.Computer.FileSystem.GetDriveInfo("R:\")
            If Drive_C_I_Inne.IsReady = True Then
                If My.Computer.FileSystem.FileExists("R:\elarminit.txt") = True Then
                    FileCopy("R:\elarminit.txt", FolderPlikow & "\Hotel\elarminit.txt")
                    GoTo Ok_plik
                End If
            End If
            Komunikat_int = "Plik elarminit.txt który znajduje się na płycie instalacyjnej" & vbCrLf _
                            & "proszę skopiować do katalogu C:\Zalvanix\Hotel"
            ' If no drive had the file, only the message is set, and Elarminit stays "error".
            Exit Sub
        End If
Ok_plik:
        ' Only the first field of the file is read, through file number 1, which must not already
        ' be in use elsewhere.
        FileOpen(1, FolderPlikow & "\Hotel\elarminit.txt", OpenMode.Input)
        Dim ostatni As String
        Dim pozycja_dzialu As Integer
        Dim nrlinii As Integer
        Dim ostatni_sz As String
        ostatni = ""
        Input(1, ostatni)
        FileClose(1)
        ' The line must be exactly 36 characters. Characters 1–32 are the data, and 33–36 must
        ' equal SZYFR_CCITT of those 32.
        If Len(ostatni) <> 36 Then
            Komunikat_int = "Błąd w pliku elarminit - niewłaściwa długośc pliku"
            Exit Sub
        End If
        ostatni_sz = Mid(ostatni, 1, 32)
        If Mid(ostatni, 33, 4) <> SZYFR_CCITT(ostatni_sz) Then
            Komunikat_int = "Błąd w pliku elarminit - dokonano zmian w liczbie kontrolnej"
            Exit Sub
        End If

        ' Characters 5–6 must match the running program type. Characters 7–14, minus a fixed
        ' constant, must equal WersjaProgramu. A non-numeric field raises an error that On Error
        ' Resume Next skips.
        If Mid(ostatni, 5, 2) <> RodzajProgramu_KOD Then
            Komunikat_int = "Błąd w pliku elarminit - rodzaj programu"
            Exit Sub
        End If

        If CStr(CInt(Mid(ostatni, 7, 8)) - 11307050) <> WersjaProgramu Then
            Komunikat_int = "Błąd w pliku elarminit - wersja programu"
            Exit Sub
        End If

        ' One specific value in characters 15–22 bypasses the date check below.
        If Mid(ostatni, 15, 8) = "42997169" Then GoTo Wszystko_OK
        pozycja_dzialu = CInt(Mid(ostatni, 15, 8)) - 22406040

        ' Today is built as an eight-digit year-month-day string. The +100 trick pads the parts,
        ' so month 3 gives Mid("103",2,2) = "03". If that string is greater than pozycja_dzialu,
        ' the security panel is shown and Elarminit becomes "czekaj".
        If (CStr(Dzis.Year) & Mid(CStr(Dzis.Month + 100), 2, 2) & Mid(CStr(Dzis.Day + 100), 2, 2)) > pozycja_dzialu Then
            ' jesli za stara baza
            RamkaSecure.Location = New Point(0, 0)
            RamkaSecure.Visible = True
            Me.Refresh()

            ' Seconds since midnight are written out, then reversed with commas dropped. For
            ' example, "1234,5" becomes "54321". That result has 5 characters, so "9" is appended,
            ' giving "543219".
            Text_blok.Text = DateAndTime.Timer
            nrlinii = Len(Text_blok.Text)
            ostatni_sz = ""
            While nrlinii > 0
                If Mid(Text_blok.Text, nrlinii, 1) <> "," Then ostatni_sz = ostatni_sz & Mid(Text_blok.Text, nrlinii, 1)
                nrlinii = nrlinii - 1
            End While

            ' Lengths 2 to 5 are padded to 6 characters, and longer strings are cut to 6. A length
            ' of 0, 1 or exactly 6 is left unchanged.
            If Len(ostatni_sz) = 2 Then
                ostatni_sz = ostatni_sz & "5169"
            ElseIf Len(ostatni_sz) = 3 Then
                ostatni_sz = ostatni_sz & "169"
            ElseIf Len(ostatni_sz) = 4 Then
                ostatni_sz = ostatni_sz & "69"
            ElseIf Len(ostatni_sz) = 5 Then
                ostatni_sz = ostatni_sz & "9"
            ElseIf Len(ostatni_sz) > 6 Then
                ostatni_sz = Mid(ostatni_sz, 1, 6)
            End If
            Text_blok.Text = ostatni_sz
            Text_blok.Refresh()
            Elarminit = "czekaj"
            Exit Sub
        End If
Wszystko_OK:

        ' Characters 23–31 select options. Any code not listed leaves the matching field at "0",
        ' and Szyfr_Jezyk changes only for "EE".
        If Mid(ostatni, 23, 1) = "A" Then
            Szyfr_Bazy = "SQL"
        ElseIf Mid(ostatni, 23, 1) = "B" Then
            Szyfr_Bazy = "MDB"
        End If

        If Mid(ostatni, 24, 1) = "9" Then
            Szyfr_Wersja = "pelna"
        ElseIf Mid(ostatni, 24, 1) = "7" Then
            Szyfr_Wersja = "uproszczona"
        End If

        If Mid(ostatni, 25, 2) = "C1" Then
            Szyfr_Stanowisk = "jednostanowiskowy"
        ElseIf Mid(ostatni, 25, 2) = "CC" Then
            Szyfr_Stanowisk = "sieciowy"
        End If

        If Mid(ostatni, 27, 2) = "A0" Then
            Szyfr_Osob = "dowolna"
        ElseIf Mid(ostatni, 27, 2) = "A5" Then
            Szyfr_Osob = "50"
        End If

        If Mid(ostatni, 29, 2) = "C8" Then
            Szyfr_Przejsc = "dowolna"
        ElseIf Mid(ostatni, 29, 2) = "C1" Then
            Szyfr_Przejsc = "1"
        End If

        If Mid(ostatni, 31, 2) = "EE" Then
            Szyfr_Jezyk = "238"
        End If

        Elarminit = "ok"
    End Sub

    ''' <summary>
    ''' Maps the single digit in Kd to a substitute in Kdd. Rozkoduj undoes it, so 3 becomes 0 here
    ''' and 0 becomes 3 there. Any other value of Kd leaves Kdd as it was.
    ''' </summary>
    Private Sub Koduj()
        On Error Resume Next
        If Kd = "0" Then Kdd = "7" : GoTo Koniec_zamiany
        If Kd = "1" Then Kdd = "4" : GoTo Koniec_zamiany
        If Kd = "2" Then Kdd = "9" : GoTo Koniec_zamiany
        If Kd = "3" Then Kdd = "0" : GoTo Koniec_zamiany
        If Kd = "4" Then Kdd = "2" : GoTo Koniec_zamiany
        If Kd = "5" Then Kdd = "3" : GoTo Koniec_zamiany
        If Kd = "6" Then Kdd = "8" : GoTo Koniec_zamiany
        If Kd = "7" Then Kdd = "1" : GoTo Koniec_zamiany
        If Kd = "8" Then Kdd = "5" : GoTo Koniec_zamiany
        If Kd = "9" Then Kdd = "6" : GoTo Koniec_zamiany
Koniec_zamiany:
    End Sub

    ''' <summary>
    ''' Inverse of Koduj. Each output digit here is the input Koduj would have turned into this
    ''' digit.
    ''' </summary>
    Private Sub Rozkoduj()
        On Error Resume Next
        If Kd = "0" Then Kdd = "3" : GoTo Koniec_zamiany
        If Kd = "1" Then Kdd = "7" : GoTo Koniec_zamiany
        If Kd = "2" Then Kdd = "4" : GoTo Koniec_zamiany
        If Kd = "3" Then Kdd = "5" : GoTo Koniec_zamiany
        If Kd = "4" Then Kdd = "1" : GoTo Koniec_zamiany
        If Kd = "5" Then Kdd = "8" : GoTo Koniec_zamiany
        If Kd = "6" Then Kdd = "9" : GoTo Koniec_zamiany
        If Kd = "7" Then Kdd = "0" : GoTo Koniec_zamiany
        If Kd = "8" Then Kdd = "6" : GoTo Koniec_zamiany
        If Kd = "9" Then Kdd = "2" : GoTo Koniec_zamiany
Koniec_zamiany:
    End Sub
End Class
End Namespace
