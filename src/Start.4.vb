' Handles one request from another program through text files. It reads a card from the USB reader
' and takes a command letter and room number from wykonaj.txt. It then finds that room's
' controller and door in the hotelgate table and the card's guest row in the hotel table. Finally
' it grants (W), revokes (U) or checks (S) that door's bit in the card's rights for that
' controller. Form fields carry the card, room, controller and rights between steps and into the
' LAN routines, whose reply is read back from Od2A to Od16A. Success creates ok.txt, and each
' failure appends a coded line to error.txt.
Imports ADODB

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '---------Integracja z innymi programami-------------------
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Wspolpraca_z_innymi_programami()
        ' With this setting, any runtime error (a missing file, a failed database open, a missing
        ' column) lets execution continue at the next statement, so every step must tolerate the
        ' one before it having silently failed. For example, if wykonaj.txt cannot be opened,
        ' Input leaves rozkaz empty and the request ends as ERR_3.
        On Error Resume Next

        'Wykonaj wydarzênie
        ' umożliwi to napisanie programu w asm
        '-----------------------------------------------------------------------

        '----------------------------------------------
        '----------------------------------------------
        '----------------------------------------------

        Kill("C:\Zalvanix\Hotel\Wykonaj\ok.txt")
        ' Both result files are removed before any work, so the calling program can tell this
        ' run's outcome by which file exists afterwards. Deleting a file that is not there only
        ' raises an error that On Error Resume Next skips.
        Kill("C:\Zalvanix\Hotel\Wykonaj\error.txt")
        ' KartaX is read right after this call, so the reader routine's result must be in that
        ' field.
        Czytnik_kart_USB_odczyt_karty()

        ' An all-zero number is treated as no card: emptying it makes the length check below fail
        ' with ERR_1.
        If KartaX = "00000000" Then
            KartaX = ""
        End If

        ' Only 8- or 14-character card numbers are accepted, and that length later decides whether
        ' four or seven reply parts are compared with the card. Any other length is logged, and
        ' the run jumps straight to the final reset without opening the database.
        If Len(KartaX) <> 8 And Len(KartaX) <> 14 Then
            KartaX = ""
            ' error.txt is appended to, but it was deleted at the start, so its lines only
            ' describe this run.
            FileOpen(1, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
            PrintLine(1, "ERR_1  nie można odczytać numeru karty")
            FileClose(1)
            GoTo ErrorKodPracownika
        End If

        '----------------------------------------------
        '----------------------------------------------
        '----------------------------------------------

        ' czytnik kart dla recepcji

        FileOpen(1, "C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt", OpenMode.Input)
        Dim rozkaz As String = ""
        ' Input reads just the first field of the file, up to a comma or line end, so the command
        ' must be the first item. Its first letter selects the action, and each letter has its own
        ' fixed record length.
        Input(1, rozkaz)
        FileClose(1)

        If Mid(rozkaz, 1, 1) = "W" Then
            ' A W record is 13 characters: the letter, a four-character room number in positions
            ' 2-5, then characters 6-9, 10-11 and 12-13 joined by hyphens into WaznaDoDnia. That
            ' value is stored with the card only after a verified grant on a non-E controller.
            If Len(rozkaz) <> 13 Then
                FileOpen(2, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                PrintLine(2, "ERR_2 rekord w pliku wykonaj.txt ma niewłaściwą długość")
                FileClose(2)
                GoTo ErrorKodPracownika
            End If
            ' Room numbers are always taken as exactly four characters, so the suffix matches
            ' against hotelgate below work within these four.
            NumerPokoju = Mid(rozkaz, 2, 4)
            WaznaDoDnia = Mid(rozkaz, 6, 4) & "-" & Mid(rozkaz, 10, 2) & "-" & Mid(rozkaz, 12, 2)
            JakaCzynnosc = "W"
        ElseIf Mid(rozkaz, 1, 1) = "S" Then
            ' S (check) and U (revoke) need only the letter and the four-character room number, so
            ' their records must be exactly five characters long.
            If Len(rozkaz) <> 5 Then
                FileOpen(3, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                PrintLine(3, "ERR_2 rekord w pliku wykonaj.txt ma niewłaściwą długość")
                FileClose(3)
                GoTo ErrorKodPracownika
            End If
            NumerPokoju = Mid(rozkaz, 2, 4)
            JakaCzynnosc = "S"
        ElseIf Mid(rozkaz, 1, 1) = "U" Then
            If Len(rozkaz) <> 5 Then
                FileOpen(4, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                PrintLine(4, "ERR_2 rekord w pliku wykonaj.txt ma niewłaściwą długość")
                FileClose(4)
                GoTo ErrorKodPracownika
            End If
            NumerPokoju = Mid(rozkaz, 2, 4)
            JakaCzynnosc = "U"
        Else
            ' Any other first letter, including an empty command from an unreadable file, is
            ' rejected before the database is opened.
            FileOpen(5, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
            PrintLine(5, "ERR_3  nieznana czynność do wykonania")
            FileClose(5)
            GoTo ErrorKodPracownika
        End If


        '----------------------------------------------
        '----------------------------------------------
        '----------------------------------------------

        Dim db As ADODB.Connection = New ADODB.Connection
        ' The connection stays open through both table lookups. Every path after this point
        ' reaches EndOfCheckCard_ver1, where it is closed.
        db.Open(string_bazy)

        Dim rs1 As ADODB.Recordset = New ADODB.Recordset()
        rs1.ActiveConnection = db
        ' The lookup results are cleared first so no value from an earlier run survives when no
        ' row matches. Uprawnienia is rebuilt from the card row later.
        Uprawnienia = "0"
        Ktora = ""
        KtoryGS = ""
        AdresBR = ""
        PortBR = ""
        TypBR = ""
        RodzajBR = ""


        ' Rows are scanned in Lp order and, within a row, columns Ln0 to Ln7 in turn. The first
        ' match ends the scan, so an earlier row or a lower column wins when several suffixes fit
        ' the same room.
        Dim sql1 As String = "SELECT * FROM hotelgate ORDER BY Lp"
        rs1.Open(sql1, db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


        ' Each LnN column holds the trailing one to four characters of rooms served by door N of
        ' this row's controller. Prefixing "A" before taking the length gives the value's length
        ' plus one, so an empty column yields 1 and matches nothing. Example: NumerPokoju "0104"
        ' and Ln3 = "04" give length 3, compared with Mid("0104", 3, 2) = "04", so Ktora becomes
        ' this row's Num and KtoryGS becomes "3".
        While rs1.State = ObjectStateEnum.adStateOpen AndAlso rs1.EOF = False
            ' Length 2 compares the last room character, 3 the last two, 4 the last three and 5
            ' the whole number. A value longer than four characters falls through every branch.
            If Len("A" & rs1.Fields("Ln0").Value) = 2 Then
                If rs1.Fields("Ln0").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "0"
                    ' The controller's address, port, type and kind are copied from the matching
                    ' row. TypBR's first letter later chooses between the E routines and the
                    ' others.
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    ' Jumping out leaves rs1 open on the matching row; it is closed at
                    ' KodPracownika.
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln0").Value) = 3 Then
                If rs1.Fields("Ln0").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "0"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln0").Value) = 4 Then
                If rs1.Fields("Ln0").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "0"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If


            ElseIf Len("A" & rs1.Fields("Ln0").Value) = 5 Then
                If rs1.Fields("Ln0").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "0"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            ' The same four-way suffix match repeats for Ln1 through Ln7. Each records its own
            ' column number in KtoryGS, which later chooses the rights bit.
            If Len("A" & rs1.Fields("Ln1").Value) = 2 Then
                If rs1.Fields("Ln1").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "1"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln1").Value) = 3 Then
                If rs1.Fields("Ln1").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "1"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln1").Value) = 4 Then
                If rs1.Fields("Ln1").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "1"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln1").Value) = 5 Then
                If rs1.Fields("Ln1").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "1"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln2").Value) = 2 Then
                If rs1.Fields("Ln2").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "2"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln2").Value) = 3 Then
                If rs1.Fields("Ln2").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "2"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln2").Value) = 4 Then
                If rs1.Fields("Ln2").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "2"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln2").Value) = 5 Then
                If rs1.Fields("Ln2").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "2"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln3").Value) = 2 Then
                If rs1.Fields("Ln3").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "3"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln3").Value) = 3 Then
                If rs1.Fields("Ln3").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "3"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln3").Value) = 4 Then
                If rs1.Fields("Ln3").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "3"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln3").Value) = 5 Then
                If rs1.Fields("Ln3").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "3"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln4").Value) = 2 Then
                If rs1.Fields("Ln4").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "4"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln4").Value) = 3 Then
                If rs1.Fields("Ln4").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "4"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln4").Value) = 4 Then
                If rs1.Fields("Ln4").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "4"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln4").Value) = 5 Then
                If rs1.Fields("Ln4").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "4"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln5").Value) = 2 Then
                If rs1.Fields("Ln5").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "5"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln5").Value) = 3 Then
                If rs1.Fields("Ln5").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "5"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln5").Value) = 4 Then
                If rs1.Fields("Ln5").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "5"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln5").Value) = 5 Then
                If rs1.Fields("Ln5").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "5"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln6").Value) = 2 Then
                If rs1.Fields("Ln6").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "6"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln6").Value) = 3 Then
                If rs1.Fields("Ln6").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "6"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln6").Value) = 4 Then
                If rs1.Fields("Ln6").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "6"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln6").Value) = 5 Then
                If rs1.Fields("Ln6").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "6"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If


            If Len("A" & rs1.Fields("Ln7").Value) = 2 Then
                If rs1.Fields("Ln7").Value = Mid(NumerPokoju, 4, 1) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "7"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value

                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln7").Value) = 3 Then
                If rs1.Fields("Ln7").Value = Mid(NumerPokoju, 3, 2) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "7"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln7").Value) = 4 Then
                If rs1.Fields("Ln7").Value = Mid(NumerPokoju, 2, 3) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "7"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            ElseIf Len("A" & rs1.Fields("Ln7").Value) = 5 Then
                If rs1.Fields("Ln7").Value = Mid(NumerPokoju, 1, 4) Then
                    Ktora = rs1.Fields("Num").Value
                    KtoryGS = "7"
                    AdresBR = rs1.Fields("Adres").Value
                    PortBR = rs1.Fields("Port").Value
                    TypBR = rs1.Fields("Typ").Value
                    RodzajBR = rs1.Fields("Rodzaj").Value
                    GoTo KodPracownika
                End If
            End If
            ' MoveNext runs only when no column of the current row matched.
            rs1.MoveNext()
        End While
        ' Reaching this point means no row matched the room. ERR_4 is logged, and the jump closes
        ' the connection on the way to the reset.
        rs1.Close()

        ''''''''''''''''''''''''''''''''''''''''''''''''
        '''brak rekordu pokoju
        ''''''''''''''''''''''''''''''''''''''''''''''''

        '   komunikaty error
        FileOpen(6, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
        PrintLine(6, "ERR_4 niewłaściwy numer pokoju")
        FileClose(6)
        GoTo EndOfCheckCard_ver1

' Entered only from a hotelgate match, with Ktora naming the controller and KtoryGS the door
' within it.
KodPracownika:
        rs1.Close()
        ' The reader's number is matched against guest cards (Typ G). Single quotes are doubled to
        ' keep the SQL literal well formed.
        Dim sql2 As String = "SELECT * FROM hotel WHERE [NumKarty] LIKE '" & Replace(KartaX, "'", "''") & "' and [Typ] LIKE 'G' ORDER BY Lp"
        Dim rs2 As ADODB.Recordset = New ADODB.Recordset()
        rs2.ActiveConnection = db
        ' A static cursor gives a RecordCount for the next check, and the optimistic lock lets the
        ' row be updated after a verified write.
        rs2.Open(sql2, db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic) 'przejscie na rekord z numerem karty
        ' Exactly one matching guest row is required; no rows or duplicates both end with ERR_5
        ' and nothing is sent or written. Autonumer takes that row's Lp, from which AdrLO and
        ' AdrHI are derived.
        If rs2.RecordCount = "1" Then
            Autonumer = rs2.Fields("Lp").Value
        Else
            ' jest kilka takich samych kart
            FileOpen(7, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
            PrintLine(7, "ERR_5 w bazie nie ma takiej karty gościa")
            FileClose(7)
            rs2.Close()
            GoTo EndOfCheckCard_ver1
        End If

        Dim Ln_która As String = "0"
        Dim Pole As String = ""

        ' Karta holds the number as stored in the database, and the controller's reply is compared
        ' with this value rather than with KartaX.
        Karta = rs2.Fields("NumKarty").Value

        ' The rights for this controller sit in a column named L plus the controller's Num, for
        ' example L3 when Ktora is "3".
        Ln_która = "L" & Ktora
        ' Prefixing "A" turns an empty column into just "A". That, or any stored value that is not
        ' eight characters, falls back to the default rights 7F002400; otherwise the eight stored
        ' characters are kept.
        Uprawnienia = "A" & rs2.Fields(Ln_która).Value
        Pole = "A" & rs2.Fields(Ln_która).Value

        If Uprawnienia = "A" Or Len(Uprawnienia) <> 9 Then
            Uprawnienia = "7F002400"
        Else
            Uprawnienia = Mid(Uprawnienia, 2, 8)
        End If

        ' Only the last two hex characters are turned into a bit string. The branches below treat
        ' it as eight characters, where door 0 is the rightmost character and door 7 the leftmost.
        Dim Uprawnienia_Zakladki_b As String = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))
        ' This stays 00000000 only if KtoryGS is outside 0-7, which the hotelgate scan never
        ' produces.
        Dim Uprawnienia_Zakladki_wpisac As String = "00000000"

        If JakaCzynnosc = "W" Then

            ' Setting one character to 1 keeps every other door's bit as read. Example: bits
            ' "00000001" with KtoryGS "3" give "0000" & "1" & "001" = "00001001", so the card
            ' keeps door 0 and gains door 3.
            If KtoryGS = "00" Or KtoryGS = "0" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 7) & "1"
            ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 6) & "1" & Mid(Uprawnienia_Zakladki_b, 8, 1)
            ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 5) & "1" & Mid(Uprawnienia_Zakladki_b, 7, 2)
            ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 4) & "1" & Mid(Uprawnienia_Zakladki_b, 6, 3)
            ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 3) & "1" & Mid(Uprawnienia_Zakladki_b, 5, 4)
            ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 2) & "1" & Mid(Uprawnienia_Zakladki_b, 4, 5)
            ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 1) & "1" & Mid(Uprawnienia_Zakladki_b, 3, 6)
            ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                Uprawnienia_Zakladki_wpisac = "1" & Mid(Uprawnienia_Zakladki_b, 2, 7)
            End If

            ' The first six hex characters are always rewritten as 7F0024, so only the last byte
            ' carries over from the stored rights.
            Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(Uprawnienia_Zakladki_wpisac)
            ' The guest row's Lp minus one is split into a low and a high byte. Example: Lp 300
            ' gives 299, so AdrLO = 43 and AdrHI = 1.
            AdrLO = (Autonumer - 1) Mod 256
            AdrHI = (Autonumer - 1) \ 256

            ' For controllers whose type starts with E, the reply holds the card from Od6A and the
            ' rights in Od13A..Od16A. For all others, the card is in Od4A..Od7A and the rights in
            ' Od8A..Od11A.
            If Mid(TypBR, 1, 1) = "E" Then
                '1. Zapis karty na adres LAN
                Wpisz_na_adresie_LAN_X()
                ' The reply must echo both the card and the new rights before the database is
                ' touched. An 8-character card spans four reply parts.
                If Len(KartaX) = 8 Then
                    If Od6A & Od7A & Od8A & Od9A = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
                        ' karta została wpisana
                        rs2.Fields(Ln_która).Value = Uprawnienia
                        ' On a verified write, the new rights go into the controller's column and
                        ' Wazna is emptied. ok.txt is opened for append and closed at once, which
                        ' creates it empty as the success signal.
                        rs2.Fields("Wazna").Value = ""
                        rs2.Update()
                        FileOpen(10, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                        FileClose(10)
                    Else
                        ' karta nie została wpisana
                        FileOpen(11, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                        PrintLine(11, "ERR_6 karta nie została wpisana")
                        FileClose(11)
                    End If
                ElseIf Len(KartaX) = 14 Then
                    ' A 14-character card spans seven reply parts; the rights are still read from
                    ' Od13A..Od16A.
                    If (Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A) = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
                        ' karta została wpisana
                        rs2.Fields(Ln_która).Value = Uprawnienia
                        rs2.Fields("Wazna").Value = ""
                        rs2.Update()
                        FileOpen(10, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                        FileClose(10)
                    Else
                        ' karta nie została wpisana
                        FileOpen(11, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                        PrintLine(11, "ERR_6 karta nie została wpisana")
                        FileClose(11)
                    End If
                End If

            Else
                ' The non-E path writes and verifies the same way, but it stores the validity date
                ' from the W record in Wazna.
                Wpisz_na_adresie_LAN()
                ' 2. sprawdzenie czy karta została wpisana
                If Od4A & Od5A & Od6A & Od7A = Karta And Od8A & Od9A & Od10A & Od11A = Uprawnienia Then
                    ' karta została wpisana
                    rs2.Fields(Ln_która).Value = Uprawnienia
                    rs2.Fields("Wazna").Value = WaznaDoDnia
                    rs2.Update()
                    FileOpen(8, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                    FileClose(8)
                Else
                    ' karta nie została wpisana
                    FileOpen(9, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                    PrintLine(9, "ERR_6 karta nie została wpisana")
                    FileClose(9)
                End If
            End If


        ElseIf JakaCzynnosc = "U" Then

            ' Revoking mirrors granting by forcing the door's character to 0 and keeping the rest;
            ' for example "00001001" with KtoryGS "3" becomes "00000001".
            If KtoryGS = "00" Or KtoryGS = "0" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 7) & "0"
            ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 6) & "0" & Mid(Uprawnienia_Zakladki_b, 8, 1)
            ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 5) & "0" & Mid(Uprawnienia_Zakladki_b, 7, 2)
            ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 4) & "0" & Mid(Uprawnienia_Zakladki_b, 6, 3)
            ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 3) & "0" & Mid(Uprawnienia_Zakladki_b, 5, 4)
            ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 2) & "0" & Mid(Uprawnienia_Zakladki_b, 4, 5)
            ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                Uprawnienia_Zakladki_wpisac = Mid(Uprawnienia_Zakladki_b, 1, 1) & "0" & Mid(Uprawnienia_Zakladki_b, 3, 6)
            ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                Uprawnienia_Zakladki_wpisac = "0" & Mid(Uprawnienia_Zakladki_b, 2, 7)
            End If

            ' As when granting, the upper part is reset to 7F0024 and the row address is
            ' recomputed from Autonumer before the LAN call.
            Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(Uprawnienia_Zakladki_wpisac)
            AdrLO = (Autonumer - 1) Mod 256
            AdrHI = (Autonumer - 1) \ 256

            If Mid(TypBR, 1, 1) = "E" Then
                '1. Zapis karty na adres LAN
                Wpisz_na_adresie_LAN_X()
                ' Revoking on an "E" controller reads the reply as granting does: the card from Od6A
                ' (four or seven parts) and the rights in Od13A..Od16A.
                If (Od6A & Od7A & Od8A & Od9A = Karta Or Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A = Karta) And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
                    ' karta została wpisana
                    rs2.Fields(Ln_która).Value = Uprawnienia
                    ' A verified revoke clears Wazna on both controller types.
                    rs2.Fields("Wazna").Value = ""
                    rs2.Update()
                    FileOpen(10, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                    FileClose(10)
                Else
                    ' karta nie została wpisana
                    FileOpen(11, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                    PrintLine(11, "ERR_7 karta nie została usunięta")
                    FileClose(11)
                End If

            Else

                ' The non-E revoke checks the reply at the same positions as the non-E grant. A
                ' mismatch logs ERR_7 and leaves the guest row unchanged.
                Wpisz_na_adresie_LAN()

                If Od4A & Od5A & Od6A & Od7A = Karta And Od8A & Od9A & Od10A & Od11A = Uprawnienia Then
                    ' karta została wpisana
                    rs2.Fields(Ln_która).Value = Uprawnienia
                    rs2.Fields("Wazna").Value = ""
                    rs2.Update()
                    FileOpen(10, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                    FileClose(10)
                Else
                    ' karta nie została wpisana
                    FileOpen(11, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                    PrintLine(11, "ERR_7 karta nie została usunięta")
                    FileClose(11)
                End If
            End If


        ElseIf JakaCzynnosc = "S" Then

            ' Checking computes the row address the same way, then calls only the Co_ routine. The
            ' database row is not updated on any outcome of this branch.
            AdrLO = (Autonumer - 1) Mod 256
            AdrHI = (Autonumer - 1) \ 256
            Dim TypE As Boolean = (Mid(TypBR, 1, 1) = "E")
            If TypE Then Co_na_adresie_LAN_X() Else Co_na_adresie_LAN()
            ' The status Od2A must be C0 or CD, or, for E controllers, any value starting with E.
            ' And binds tighter than Or, so TypE guards only the last test.
            Dim Uprawnienia_Zakladki_odczytane_jako_bity As String = "00000000"

            ' sprawdzenie czy karta jest zapisana
            If Od2A = "C0" Or Od2A = "CD" Or TypE And Mid(Od2A, 1, 1) = "E" Then

                ' Od11A is the last rights byte in this reply (Od16A from an "E" controller, whose
                ' card starts at Od6A). The door bit for KtoryGS n is character 8-n, the same
                ' mapping used when granting and revoking.
                Uprawnienia_Zakladki_odczytane_jako_bity = Przeksztalcenie_Hex_na_Bity(IIf(TypE, Od16A, Od11A))
                ' For E controllers the seven joined parts are cut to Karta's length, so an
                ' 8-character card is compared with the leading characters only. If the status or
                ' the card does not match, neither ok.txt nor error.txt is created.
                If Karta = IIf(TypE, Mid(Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A, 1, Len(Karta)), Od4A & Od5A & Od6A & Od7A) Then
                    ' Each door tests its own bit: 1 creates ok.txt, and 0 logs ERR_8. Example:
                    ' read bits "00001001" with KtoryGS "3" give Mid(..., 5, 1) = "1", so the
                    ' check succeeds.
                    If KtoryGS = "00" Or KtoryGS = "0" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 8, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(12, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(12)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(13, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(13, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(13)
                        End If
                    ElseIf KtoryGS = "01" Or KtoryGS = "1" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 7, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(14, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(14)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(15, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(15, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(15)
                        End If
                    ElseIf KtoryGS = "02" Or KtoryGS = "2" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 6, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(16, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(16)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(17, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(17, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(17)
                        End If
                    ElseIf KtoryGS = "03" Or KtoryGS = "3" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 5, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(18, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(18)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(19, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(19, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(19)
                        End If
                    ElseIf KtoryGS = "04" Or KtoryGS = "4" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 4, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(20, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(20)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(21, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(21, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(21)
                        End If
                    ElseIf KtoryGS = "05" Or KtoryGS = "5" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 3, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(22, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(22)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(23, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(23, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(23)
                        End If
                    ElseIf KtoryGS = "06" Or KtoryGS = "6" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 2, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(24, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(24)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(25, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(25, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(25)
                        End If
                    ElseIf KtoryGS = "07" Or KtoryGS = "7" Then
                        If Mid(Uprawnienia_Zakladki_odczytane_jako_bity, 1, 1) = "1" Then
                            ' pokój jest otwarty
                            FileOpen(26, "C:\Zalvanix\Hotel\Wykonaj\ok.txt", OpenMode.Append)
                            FileClose(26)
                        Else
                            ' pokoj nie jest otewarty
                            FileOpen(27, "C:\Zalvanix\Hotel\Wykonaj\error.txt", OpenMode.Append)
                            PrintLine(27, "ERR_8 karta nie otwiera tego pokoju")
                            FileClose(27)
                        End If
                    End If
                End If
            End If
        End If

        ' The ERR_5 path already closed rs2 before jumping, so it is closed here only after one
        ' guest card was found.
        rs2.Close()

EndOfCheckCard_ver1:

        ' The no-room and no-card errors join here, so the connection opened above is closed
        ' before the reset.
        db.Close()

ErrorKodPracownika:

        ' Every exit path, including the early file and card errors that never opened the
        ' database, ends here. These fixed values overwrite Ktora, KtoryGS and Autonumer, so later
        ' code reading the shared fields does not see this run's controller or card row.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"

        Me.Refresh()

    End Sub

End Class
End Namespace
