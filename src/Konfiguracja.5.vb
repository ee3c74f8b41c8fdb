' Saves a controller line from the Konfiguracja form into the hotelgate table through ADODB.
' Polecenie and TypBR decide which group of text boxes supplies the row's values. In add mode it
' appends a new row, then refreshes the controller list and runs the two file routines. In edit
' mode it updates the row whose Num matches Ktora; for the E1, E2 and E3 types it also fills the
' class-level Par1 to Par20 before calling Wpisz_parametry_uzytkownika_X. Polecenie, Ktora, TypBR,
' RodzajBR and string_bazy are read here, so they must be set before the click; after a successful
' save Polecenie becomes "nic" and every device frame is hidden.
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.Data.SqlClient

Imports ADODB.Stream
Imports ADODB.Connection
Imports ADODB.Recordset

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each save path opens its own ADODB connection from string_bazy and closes it after Update,
    ''' so no connection is kept between clicks. Validation failures leave with Exit Sub before
    ''' anything is written and skip the reset at the end, so Polecenie and the open frame stay as
    ''' they were for another try.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' Any failing statement in the port conversion below is skipped. After it, a failed Open,
        ' field write or Update shows a message and ends the save before Polecenie is reset and
        ' the frames are hidden.
        On Error Resume Next
        Dim P1 As String = ""
        Dim P2 As String = ""

        ' Hex converts the port text as a number, and padding to four digits lets the two Mid
        ' calls split it into digit pairs. For 502, Hex gives "1F6", padded to "01F6", so P1 is
        ' "01" and P2 is "F6"; 8080 gives "1F90" and needs no padding. A one-digit result such as
        ' "A" for 10 is not padded, so P2 comes out empty; for 70000, Hex gives "11170", so P1 is
        ' "11", P2 is "17" and the last digit is dropped.
        Dim H1 As String = Hex(KodPort.Text)
        If Len(H1) = 3 Then
            H1 = "0" & H1
        ElseIf Len(H1) = 2 Then
            H1 = "00" & H1
        End If
        P1 = Mid(H1, 1, 2)
        P2 = Mid(H1, 3, 2)
        On Error GoTo Blad_zapisu
        ' Informacja is hidden at the start of every save, including one that then fails
        ' validation.
        Informacja.Visible = False

        ' Only "dodaj linie" inserts a new row; any other value, including the "nic" set at the
        ' end, edits the existing row identified by Ktora.
        If Polecenie = "dodaj linie" Then
            ' Both checks run before any connection is opened, so an empty name or IP address
            ' writes nothing and leaves the form in add mode.
            If Len(Nazwa_urzadzenia.Text) = 0 Then
                MsgBox("Proszę wpisać nazwę linii.", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            If Len(KodIP.Text) = 0 Then
                MsgBox("Proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            ' The table is opened with a static cursor and optimistic locking, which lets AddNew
            ' and Update append the row through the recordset.
            Dim sZapytanie7 As String = "SELECT * FROM hotelgate ORDER BY Lp"
            Dim oConnection7 As New ADODB.Connection
            oConnection7.Open(string_bazy)
            Dim oRecordset7 As New ADODB.Recordset
            oRecordset7.ActiveConnection = oConnection7
            oRecordset7.Open(sZapytanie7, oConnection7, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            oRecordset7.AddNew()
            oRecordset7.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
            ' Num is taken from RecordCount as read after AddNew, so the new line's number depends
            ' on how many rows the recordset reports at that moment. Later edits find the row by
            ' this Num, through Ktora.
            oRecordset7.Fields("Num").Value = oRecordset7.RecordCount
            oRecordset7.Fields("Adres").Value = KodIP.Text
            ' Port stores the text as typed, not the P1/P2 digit pairs computed above.
            oRecordset7.Fields("Port").Value = KodPort.Text
            oRecordset7.Update()
            oRecordset7.Close()
            oConnection7.Close()

            ' The name box is cleared only after Update succeeds. The controller list and the two
            ' Dodawanie_linii_do_pliku routines run only after the row is committed and the
            ' connection closed.
            Nazwa_urzadzenia.Text = ""
            Nazwa_urzadzenia.Refresh()
            Wpisz_nazwy_kontrolerow()
            Dodawanie_linii_do_pliku_hotel()
            Dodawanie_linii_do_pliku_rezerwacje()
        Else

            ' The Tasma progress bar is reset to 0 on a 0 to 10 scale at the start of every edit,
            ' before the type checks, so it is reset even when an E1 validation message ends the
            ' save.
            Tasma.Minimum = 0
            Tasma.Maximum = 10
            Tasma.Value = 0

            ' C0 and CD read the DS2400 boxes, E1 the DS2400H boxes, E2 the DS2400S boxes and E3
            ' the DS2430 boxes; any other type only renames the row.
            If TypBR = "C0" Or TypBR = "CD" Then

                ' LIKE without a wildcard matches only the Num equal to Ktora. The assignments
                ' below change only the first row returned. If no row matches, the field writes
                ' fail and the save stops with a message.
                Dim sZapytanie22 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                Dim oConnection22 As New ADODB.Connection
                oConnection22.Open(string_bazy)
                Dim oRecordset22 As New ADODB.Recordset
                oRecordset22.ActiveConnection = oConnection22
                ' No AddNew is called on this path, so the field writes below edit the current row
                ' in place and Update commits them.
                oRecordset22.Open(sZapytanie22, oConnection22, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Every typed branch writes Status as "1" and copies Typ and Rodzaj from TypBR and
                ' RodzajBR, so the row records the type the form was opened for.
                oRecordset22.Fields("Adres").Value = KodIP.Text
                oRecordset22.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                oRecordset22.Fields("Status").Value = "1"
                oRecordset22.Fields("Typ").Value = TypBR
                oRecordset22.Fields("Rodzaj").Value = RodzajBR
                ' Par1 is stored one less than the typed time, so "5" becomes 4. The subtraction
                ' converts the text to a number; non-numeric or empty text raises an error that
                ' jumps to Blad_zapisu before Update is reached, so the row is not saved.
                oRecordset22.Fields("Par1").Value = DS2400_czas_zwarcia.Text - 1
                ' Ln0 to Ln7 and Ln00 to Ln77 are copied as text from the matching DS2400 boxes,
                ' and empty boxes store empty strings.
                oRecordset22.Fields("Ln0").Value = DS2400Ln0.Text
                oRecordset22.Fields("Ln1").Value = DS2400Ln1.Text
                oRecordset22.Fields("Ln2").Value = DS2400Ln2.Text
                oRecordset22.Fields("Ln3").Value = DS2400Ln3.Text
                oRecordset22.Fields("Ln4").Value = DS2400Ln4.Text
                oRecordset22.Fields("Ln5").Value = DS2400Ln5.Text
                oRecordset22.Fields("Ln6").Value = DS2400Ln6.Text
                oRecordset22.Fields("Ln7").Value = DS2400Ln7.Text
                oRecordset22.Fields("Ln00").Value = DS2400Ln00.Text
                oRecordset22.Fields("Ln11").Value = DS2400Ln11.Text
                oRecordset22.Fields("Ln22").Value = DS2400Ln22.Text
                oRecordset22.Fields("Ln33").Value = DS2400Ln33.Text
                oRecordset22.Fields("Ln44").Value = DS2400Ln44.Text
                oRecordset22.Fields("Ln55").Value = DS2400Ln55.Text
                oRecordset22.Fields("Ln66").Value = DS2400Ln66.Text
                oRecordset22.Fields("Ln77").Value = DS2400Ln77.Text
                ' This path sets every Ln*_rodzaj column to "X" rather than reading any box.
                oRecordset22.Fields("Ln0_rodzaj").Value = "X"
                oRecordset22.Fields("Ln1_rodzaj").Value = "X"
                oRecordset22.Fields("Ln2_rodzaj").Value = "X"
                oRecordset22.Fields("Ln3_rodzaj").Value = "X"
                oRecordset22.Fields("Ln4_rodzaj").Value = "X"
                oRecordset22.Fields("Ln5_rodzaj").Value = "X"
                oRecordset22.Fields("Ln6_rodzaj").Value = "X"
                oRecordset22.Fields("Ln7_rodzaj").Value = "X"
                oRecordset22.Update()
                oRecordset22.Close()
                oConnection22.Close()
                ' Unlike E1, E2 and E3, this path leaves Par1 to Par20 unchanged and calls
                ' Ustaw_Czas_LAN instead of Wpisz_parametry_uzytkownika_X.
                Wpisz_nazwy_kontrolerow()
                Ustaw_Czas_LAN()

            ElseIf TypBR = "E1" Then
                ' For kind 30 every line-kind box is forced to "X" before validation, so the
                ' checks below cannot fail, and "X" is what each Ln*_rodzaj column receives.
                If RodzajBR = "30" Then
                    DS2400HLn0_rodzaj.Text = "X"
                    DS2400HLn1_rodzaj.Text = "X"
                    DS2400HLn2_rodzaj.Text = "X"
                    DS2400HLn3_rodzaj.Text = "X"
                    DS2400HLn4_rodzaj.Text = "X"
                    DS2400HLn5_rodzaj.Text = "X"
                    DS2400HLn6_rodzaj.Text = "X"
                    DS2400HLn7_rodzaj.Text = "X"
                End If
                ' The checks run in order from L0 to L7 and stop at the first line that has a
                ' value but no kind, so only one message appears per click and nothing is written.
                ' A line left empty needs no kind.
                If Len(DS2400HLn0.Text) > 0 And Len(DS2400HLn0_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L0", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn1.Text) > 0 And Len(DS2400HLn1_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L1", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn2.Text) > 0 And Len(DS2400HLn2_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L2", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn3.Text) > 0 And Len(DS2400HLn3_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L3", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn4.Text) > 0 And Len(DS2400HLn4_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L4", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn5.Text) > 0 And Len(DS2400HLn5_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L5", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn6.Text) > 0 And Len(DS2400HLn6_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L6", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                ElseIf Len(DS2400HLn7.Text) > 0 And Len(DS2400HLn7_rodzaj.Text) = 0 Then
                    MsgBox("proszę zaznaczyć rodzaj przejścia L7", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                Else
                    ' Reached only when every filled line has a kind. The row matched by Ktora is
                    ' then overwritten from the DS2400H boxes, including each line's kind text.
                    Dim sZapytanie22 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                    Dim oConnection22 As New ADODB.Connection
                    oConnection22.Open(string_bazy)
                    Dim oRecordset22 As New ADODB.Recordset
                    oRecordset22.ActiveConnection = oConnection22
                    oRecordset22.Open(sZapytanie22, oConnection22, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

                    oRecordset22.Fields("Adres").Value = KodIP.Text
                    oRecordset22.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                    oRecordset22.Fields("Status").Value = "1"
                    oRecordset22.Fields("Typ").Value = TypBR
                    oRecordset22.Fields("Rodzaj").Value = RodzajBR


                    oRecordset22.Fields("Ln0").Value = DS2400HLn0.Text
                    oRecordset22.Fields("Ln1").Value = DS2400HLn1.Text
                    oRecordset22.Fields("Ln2").Value = DS2400HLn2.Text
                    oRecordset22.Fields("Ln3").Value = DS2400HLn3.Text
                    oRecordset22.Fields("Ln4").Value = DS2400HLn4.Text
                    oRecordset22.Fields("Ln5").Value = DS2400HLn5.Text
                    oRecordset22.Fields("Ln6").Value = DS2400HLn6.Text
                    oRecordset22.Fields("Ln7").Value = DS2400HLn7.Text
                    oRecordset22.Fields("Ln00").Value = DS2400HLn00.Text
                    oRecordset22.Fields("Ln11").Value = DS2400HLn11.Text
                    oRecordset22.Fields("Ln22").Value = DS2400HLn22.Text
                    oRecordset22.Fields("Ln33").Value = DS2400HLn33.Text
                    oRecordset22.Fields("Ln44").Value = DS2400HLn44.Text
                    oRecordset22.Fields("Ln55").Value = DS2400HLn55.Text
                    oRecordset22.Fields("Ln66").Value = DS2400HLn66.Text
                    oRecordset22.Fields("Ln77").Value = DS2400HLn77.Text
                    oRecordset22.Fields("Ln0_rodzaj").Value = DS2400HLn0_rodzaj.Text
                    oRecordset22.Fields("Ln1_rodzaj").Value = DS2400HLn1_rodzaj.Text
                    oRecordset22.Fields("Ln2_rodzaj").Value = DS2400HLn2_rodzaj.Text
                    oRecordset22.Fields("Ln3_rodzaj").Value = DS2400HLn3_rodzaj.Text
                    oRecordset22.Fields("Ln4_rodzaj").Value = DS2400HLn4_rodzaj.Text
                    oRecordset22.Fields("Ln5_rodzaj").Value = DS2400HLn5_rodzaj.Text
                    oRecordset22.Fields("Ln6_rodzaj").Value = DS2400HLn6_rodzaj.Text
                    oRecordset22.Fields("Ln7_rodzaj").Value = DS2400HLn7_rodzaj.Text
                    oRecordset22.Update()
                    oRecordset22.Close()
                    oConnection22.Close()
                    ' After the row is saved, RodzajBR decides how the Par values are filled. Any
                    ' RodzajBR other than 32, 31 or 30 sets none of them, so Par1 to Par20 keep
                    ' whatever they held when Wpisz_parametry_uzytkownika_X is called.
                    If RodzajBR = "32" Then
                        ' Par1 and Par2 come from Dec_Hex of temp_min and DS2400H_czas_zwarcia. An
                        ' error raised here jumps to Blad_zapisu after Update has already
                        ' committed the row, so the row is saved but the frames stay open.
                        Par1 = Dec_Hex(temp_min.Text)
                        Par2 = Dec_Hex(DS2400H_czas_zwarcia.Text)

                        ' temp is built as an eight-character string of 0 and 1 in checkbox order
                        ' 7 down to 0. With only DS2400HTem7 and DS2400HTem0 checked it is
                        ' "10000001", and Przeksztalcenie_Bity_na_Hex turns it into Par3.
                        Dim temp As String = ""
                        If DS2400HTem7.Checked = True Then
                            temp = "1"
                        Else
                            temp = "0"
                        End If
                        If DS2400HTem6.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem5.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem4.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem3.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem2.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem1.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem0.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        Par3 = Przeksztalcenie_Bity_na_Hex(temp)

                        ' temp is reset, then rebuilt the same way from the DS2400HAla boxes, 7
                        ' first, to give Par4.
                        temp = ""
                        If DS2400HAla7.Checked = True Then
                            temp = "1"
                        Else
                            temp = "0"
                        End If
                        If DS2400HAla6.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla5.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla4.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla3.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla2.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla1.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla0.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        Par4 = Przeksztalcenie_Bity_na_Hex(temp)
                        If DS2400HLn0_rodzaj.Text = "W" Then
                            Par5 = "55"
                        Else
                            Par5 = "00"
                        End If
                        ' Par6 to Par20 are set to "00" so that no earlier value carries over into
                        ' this kind.
                        Par6 = "00"
                        Par7 = "00"
                        Par8 = "00"
                        Par9 = "00"
                        Par10 = "00"
                        Par11 = "00"
                        Par12 = "00"
                        Par13 = "00"
                        Par14 = "00"
                        Par15 = "00"
                        Par16 = "00"
                        Par17 = "00"
                        Par18 = "00"
                        Par19 = "00"
                        Par20 = "00"

                    ElseIf RodzajBR = "31" Then
                        Par1 = "00"
                        Par2 = Dec_Hex(DS2400H_czas_zwarcia.Text)

                        ' Same bit order as for kind 32: DS2400HTem7 gives the first character and
                        ' DS2400HTem0 the last.
                        Dim temp As String = ""
                        If DS2400HTem7.Checked = True Then
                            temp = "1"
                        Else
                            temp = "0"
                        End If
                        If DS2400HTem6.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem5.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem4.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem3.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem2.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem1.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HTem0.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        Par3 = Przeksztalcenie_Bity_na_Hex(temp)

                        temp = ""
                        If DS2400HAla7.Checked = True Then
                            temp = "1"
                        Else
                            temp = "0"
                        End If
                        If DS2400HAla6.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla5.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla4.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla3.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla2.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla1.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        If DS2400HAla0.Checked = True Then
                            temp = temp & "1"
                        Else
                            temp = temp & "0"
                        End If
                        Par4 = Przeksztalcenie_Bity_na_Hex(temp)
                        Par5 = "00"
                        Par6 = "00"
                        Par7 = "00"
                        Par8 = "00"
                        Par9 = "00"
                        Par10 = "00"
                        Par11 = "00"
                        Par12 = "00"
                        Par13 = "00"
                        Par14 = "00"
                        Par15 = "00"
                        Par16 = "00"
                        Par17 = "00"
                        Par18 = "00"
                        Par19 = "00"
                        Par20 = "00"
                    ElseIf RodzajBR = "30" Then
                        ' Kind 30 uses only the DS2400H_czas_zwarcia value, for Par2; every other
                        ' Par is "00".
                        Par1 = "00"
                        Par2 = Dec_Hex(DS2400H_czas_zwarcia.Text)
                        Par3 = "00"
                        Par4 = "00"
                        Par5 = "00"
                        Par6 = "00"
                        Par7 = "00"
                        Par8 = "00"
                        Par9 = "00"
                        Par10 = "00"
                        Par11 = "00"
                        Par12 = "00"
                        Par13 = "00"
                        Par14 = "00"
                        Par15 = "00"
                        Par16 = "00"
                        Par17 = "00"
                        Par18 = "00"
                        Par19 = "00"
                        Par20 = "00"
                    End If
                    ' The Par values are complete before Wpisz_parametry_uzytkownika_X runs. The
                    ' DS2400H frame is hidden here and again, with the others, at the end.
                    Wpisz_nazwy_kontrolerow()
                    Wpisz_parametry_uzytkownika_X()
                    Frame2400H.Visible = False
                End If

            ElseIf TypBR = "E2" Then
                ' E2 fills only Ln0 to Ln3 from the DS2400S boxes and blanks every other line and
                ' kind column, so values saved earlier under another type are cleared.
                Dim sZapytanie22 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                Dim oConnection22 As New ADODB.Connection
                oConnection22.Open(string_bazy)
                Dim oRecordset22 As New ADODB.Recordset
                oRecordset22.ActiveConnection = oConnection22
                oRecordset22.Open(sZapytanie22, oConnection22, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

                oRecordset22.Fields("Adres").Value = KodIP.Text
                oRecordset22.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                oRecordset22.Fields("Status").Value = "1"
                oRecordset22.Fields("Typ").Value = TypBR
                oRecordset22.Fields("Rodzaj").Value = RodzajBR
                oRecordset22.Fields("Ln0").Value = DS2400SLn0.Text
                oRecordset22.Fields("Ln1").Value = DS2400SLn1.Text
                oRecordset22.Fields("Ln2").Value = DS2400SLn2.Text
                oRecordset22.Fields("Ln3").Value = DS2400SLn3.Text
                oRecordset22.Fields("Ln4").Value = ""
                oRecordset22.Fields("Ln5").Value = ""
                oRecordset22.Fields("Ln6").Value = ""
                oRecordset22.Fields("Ln7").Value = ""
                oRecordset22.Fields("Ln00").Value = ""
                oRecordset22.Fields("Ln11").Value = ""
                oRecordset22.Fields("Ln22").Value = ""
                oRecordset22.Fields("Ln33").Value = ""
                oRecordset22.Fields("Ln44").Value = ""
                oRecordset22.Fields("Ln55").Value = ""
                oRecordset22.Fields("Ln66").Value = ""
                oRecordset22.Fields("Ln77").Value = ""
                oRecordset22.Fields("Ln0_rodzaj").Value = ""
                oRecordset22.Fields("Ln1_rodzaj").Value = ""
                oRecordset22.Fields("Ln2_rodzaj").Value = ""
                oRecordset22.Fields("Ln3_rodzaj").Value = ""
                oRecordset22.Fields("Ln4_rodzaj").Value = ""
                oRecordset22.Fields("Ln5_rodzaj").Value = ""
                oRecordset22.Fields("Ln6_rodzaj").Value = ""
                oRecordset22.Fields("Ln7_rodzaj").Value = ""
                oRecordset22.Update()
                oRecordset22.Close()
                oConnection22.Close()

                Par1 = "00"
                ' For E2 only Par2 is read from a box, DS2400S_czas_zwarcia; it is set after the
                ' row is committed, so an error here leaves the row saved but the frame open.
                Par2 = Dec_Hex(DS2400S_czas_zwarcia.Text)
                Par3 = "00"
                Par4 = "00"
                Par5 = "00"
                Par6 = "00"
                Par7 = "00"
                Par8 = "00"
                Par9 = "00"
                Par10 = "00"
                Par11 = "00"
                Par12 = "00"
                Par13 = "00"
                Par14 = "00"
                Par15 = "00"
                Par16 = "00"
                Par17 = "00"
                Par18 = "00"
                Par19 = "00"
                Par20 = "00"
                Wpisz_nazwy_kontrolerow()
                Wpisz_parametry_uzytkownika_X()
                Frame2400S.Visible = False

            ElseIf TypBR = "E3" Then
                ' E3 takes eight lines from the DS2430 boxes, blanks Ln00 to Ln77 and sets every
                ' kind column to "X".
                Dim sZapytanie22 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                Dim oConnection22 As New ADODB.Connection
                oConnection22.Open(string_bazy)
                Dim oRecordset22 As New ADODB.Recordset
                oRecordset22.ActiveConnection = oConnection22
                oRecordset22.Open(sZapytanie22, oConnection22, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

                oRecordset22.Fields("Adres").Value = KodIP.Text
                oRecordset22.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                oRecordset22.Fields("Status").Value = "1"
                oRecordset22.Fields("Typ").Value = TypBR
                oRecordset22.Fields("Rodzaj").Value = RodzajBR
                oRecordset22.Fields("Ln0").Value = DS2430Ln0.Text
                oRecordset22.Fields("Ln1").Value = DS2430Ln1.Text
                oRecordset22.Fields("Ln2").Value = DS2430Ln2.Text
                oRecordset22.Fields("Ln3").Value = DS2430Ln3.Text
                oRecordset22.Fields("Ln4").Value = DS2430Ln4.Text
                oRecordset22.Fields("Ln5").Value = DS2430Ln5.Text
                oRecordset22.Fields("Ln6").Value = DS2430Ln6.Text
                oRecordset22.Fields("Ln7").Value = DS2430Ln7.Text
                oRecordset22.Fields("Ln00").Value = ""
                oRecordset22.Fields("Ln11").Value = ""
                oRecordset22.Fields("Ln22").Value = ""
                oRecordset22.Fields("Ln33").Value = ""
                oRecordset22.Fields("Ln44").Value = ""
                oRecordset22.Fields("Ln55").Value = ""
                oRecordset22.Fields("Ln66").Value = ""
                oRecordset22.Fields("Ln77").Value = ""
                oRecordset22.Fields("Ln0_rodzaj").Value = "X"
                oRecordset22.Fields("Ln1_rodzaj").Value = "X"
                oRecordset22.Fields("Ln2_rodzaj").Value = "X"
                oRecordset22.Fields("Ln3_rodzaj").Value = "X"
                oRecordset22.Fields("Ln4_rodzaj").Value = "X"
                oRecordset22.Fields("Ln5_rodzaj").Value = "X"
                oRecordset22.Fields("Ln6_rodzaj").Value = "X"
                oRecordset22.Fields("Ln7_rodzaj").Value = "X"
                oRecordset22.Update()
                oRecordset22.Close()
                oConnection22.Close()

                Par1 = "00"
                ' As with E2, only Par2 is read from a box, here DS2430_czas_zwarcia; every other
                ' Par is "00".
                Par2 = Dec_Hex(DS2430_czas_zwarcia.Text)
                Par3 = "00"
                Par4 = "00"
                Par5 = "00"
                Par6 = "00"
                Par7 = "00"
                Par8 = "00"
                Par9 = "00"
                Par10 = "00"
                Par11 = "00"
                Par12 = "00"
                Par13 = "00"
                Par14 = "00"
                Par15 = "00"
                Par16 = "00"
                Par17 = "00"
                Par18 = "00"
                Par19 = "00"
                Par20 = "00"
                Wpisz_nazwy_kontrolerow()
                Wpisz_parametry_uzytkownika_X()
                Frame2430.Visible = False

            Else


                ' For any other TypBR only the Nazwa column changes. The address, lines and Par
                ' values stay as they were, and no parameter routine runs.
                Dim sZapytanie22 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                Dim oConnection22 As New ADODB.Connection
                oConnection22.Open(string_bazy)
                Dim oRecordset22 As New ADODB.Recordset
                oRecordset22.ActiveConnection = oConnection22
                oRecordset22.Open(sZapytanie22, oConnection22, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                oRecordset22.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                oRecordset22.Update()
                oRecordset22.Close()
                oConnection22.Close()
                Wpisz_nazwy_kontrolerow()

            End If

        End If
        ' Reached after any path that did not exit early, add mode included. With Polecenie set to
        ' "nic", the next save edits instead of inserting, and all four device frames are hidden
        ' whichever one was open.
        Polecenie = "nic"
        Frame2400.Visible = False
        Frame2400H.Visible = False
        Frame2400S.Visible = False
        Frame2430.Visible = False
        ' Setting the grid's selection background to white makes the selected row look unselected;
        ' Refresh then repaints the form.
        Kontrolery.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Refresh()
        ' Exit Sub keeps a successful save from falling through into the error handler below.
        Exit Sub
Blad_zapisu:
        ' The handler only shows the error text. Polecenie and the frames are left as they were,
        ' so the input can be corrected and saved again.
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub


End Class
End Namespace
