' Handles part of the reception form: listing controller slots, and writing or checking one card's
' access rights for one room. Wpisz_ogolne reads the E1/32 rows of the hotelgate table and shows
' every slot that is marked "X" or belongs to the room typed in R_pokoj. The write handler reads
' the selected card's row from the hotel table and sets one bit in the last byte of that room's
' rights. It stores the result, then calls the controller routine and compares the returned Od…A
' values with what was written. The Wpisz and Sprawdz handlers need txtKod, Ktora and KtoryGS to
' be set first; the close button resets those selections.
Imports ADODB
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds Tabela_Ogolne from scratch. Each database row can add up to eight grid rows, one
    ''' per Ln0..Ln7 slot, tagged with its two-digit slot index "00".."07".
    ''' </summary>
    Private Sub Wpisz_ogolne()
        ' Errors do not stop the method. The only explicit check is the Err test after the
        ' recordset is opened; a failure there leaves the grid empty.
        On Error Resume Next
        Tabela_Ogolne.Rows.Clear()
        Dim zapytanie As String
        zapytanie = "SELECT * FROM hotelgate WHERE [Typ] = 'E1' AND [Rodzaj] = '32' order by Num"
        Dim My_Connection As ADODB.Connection
        Dim My_Recordset As ADODB.Recordset
        My_Connection = New ADODB.Connection
        My_Connection.Open(Zmienne_publiczne.string_bazy)
        My_Recordset = New ADODB.Recordset
        My_Recordset.ActiveConnection = My_Connection
        My_Recordset.Open(zapytanie, My_Connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Err.Number <> 0 Then
            My_Connection.Close()
            Exit Sub
        End If
        Do While My_Recordset.EOF = False
            ' A slot is shown if its kind is "X" or its value equals the room in R_pokoj.
            ' Comparing the result of "a" & value with "a" then drops slots whose value is empty.
            If (My_Recordset.Fields("Ln0_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln0").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln0").Value = "a" Then
                Else
                    ' Column order must match the grid: slot value, slot kind, Num, slot index,
                    ' Typ, Rodzaj, Adres, Port. The same row shape is repeated below for slots 01
                    ' to 07.
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln0").Value, My_Recordset.Fields("Ln0_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "00", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If

            If (My_Recordset.Fields("Ln1_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln1").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln1").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln1").Value, My_Recordset.Fields("Ln1_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "01", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln2_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln2").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln2").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln2").Value, My_Recordset.Fields("Ln2_rodzaj").Value,
                                       My_Recordset.Fields("Num").Value, "02", My_Recordset.Fields("Typ").Value,
                                       My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                       My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln3_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln3").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln3").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln3").Value, My_Recordset.Fields("Ln3_rodzaj").Value,
                                       My_Recordset.Fields("Num").Value, "03", My_Recordset.Fields("Typ").Value,
                                       My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                       My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln4_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln4").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln4").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln4").Value, My_Recordset.Fields("Ln4_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "04", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln5_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln5").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln5").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln5").Value, My_Recordset.Fields("Ln5_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "05", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln6_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln6").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln6").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln6").Value, My_Recordset.Fields("Ln6_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "06", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If
            If (My_Recordset.Fields("Ln7_rodzaj").Value = "X") Or (My_Recordset.Fields("Ln7").Value = R_pokoj.Text) Then
                If "a" & My_Recordset.Fields("Ln7").Value = "a" Then
                Else
                    Tabela_Ogolne.Rows.Add(My_Recordset.Fields("Ln7").Value, My_Recordset.Fields("Ln7_rodzaj").Value,
                                        My_Recordset.Fields("Num").Value, "07", My_Recordset.Fields("Typ").Value,
                                        My_Recordset.Fields("Rodzaj").Value, My_Recordset.Fields("Adres").Value,
                                        My_Recordset.Fields("Port").Value)
                End If
            End If
            My_Recordset.MoveNext()
        Loop
        My_Recordset.Close()
        My_Connection.Close()

        ' The query orders by Num, but the grid is shown by room. Sorting is then turned off on
        ' o_Pokoj so a click on the header cannot reorder it.
        Tabela_Ogolne.Sort(Tabela_Ogolne.Columns("o_Pokoj"), System.ComponentModel.ListSortDirection.Ascending)
        Tabela_Ogolne.Columns("o_Pokoj").SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    ''' <summary>
    ''' Before closing, clears the card and room selection. Ktora=999, KtoryGS=99 and
    ''' Autonumer=99999 are outside the ranges the Wpisz and Sprawdz handlers accept, so a stale
    ''' selection is refused.
    ''' </summary>
    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Nazwa_karty.Text = ""
        Nazwa_karty.BackColor = System.Drawing.SystemColors.Control
        txtKod.Text = ""
        txtNumKarty.Text = ""
        txtNumer_pokoju.Text = ""
        Ktora = 999
        KtoryGS = 99
        Autonumer = 99999
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds room access for the selected card. It confirms with the user, reads the card row, sets
    ''' the bit for KtoryGS, saves the rights and expiry date, sends them to the controller and
    ''' reports whether the reply matches.
    ''' </summary>
    Private Sub Klawisz_Wpisz_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Wpisz_karte.Click
        On Error Resume Next
        Uprawnienia = "0"
        ' Needs a card code, KtoryGS in 0..7 and Ktora in 0..199. Ktora picks the L column, and
        ' KtoryGS picks the bit.
        If (Len(txtKod.Text) > 0) And (KtoryGS >= 0 And KtoryGS < 8) And (Ktora >= 0 And Ktora < 200) Then
            Autonumer = CInt(txtKod.Text)
        Else
            MsgBox("Proszę zaznaczyć kartę i pokój", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim uprawnienia1 As String
        Dim uprawnienia2 As String
        Dim Bajt As String
        Dim zapyt As String
        Dim My_Connection As ADODB.Connection
        Dim My_Recordset As ADODB.Recordset
        Dim odczyt As Integer
        Dim Bajt_ktory As String
        odczyt = MsgBox("karta   " & Nazwa_karty.Text & vbCrLf & "pokój   " & Ktory_pokoj, MsgBoxStyle.YesNo, "Zalvanix")
        ' 7 is the MsgBox result for No, so declining the confirmation changes nothing.
        If odczyt = "7" Then Exit Sub
        ' LIKE without wildcards here matches the Lp value exactly. Anything other than exactly
        ' one matching row is refused just below.
        zapyt = "SELECT * FROM hotel WHERE [Lp] LIKE " & "'" & Autonumer & "'" & " ORDER BY Lp"
        My_Connection = New ADODB.Connection
        My_Connection.Open(Zmienne_publiczne.string_bazy)
        My_Recordset = New ADODB.Recordset
        My_Recordset.ActiveConnection = My_Connection
        My_Recordset.Open(zapyt, My_Connection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Bajt_ktory = "0"
        Bajt = ""
        If Err.Number <> 0 Or My_Recordset.RecordCount <> 1 Then
            My_Recordset.Close()
            My_Connection.Close()
            MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        If My_Recordset.RecordCount = "1" Then
            Karta = My_Recordset.Fields("NumKarty").Value
            ' Rights are stored per room in columns named "L" plus Ktora. For example, Ktora=12
            ' reads and writes column L12.
            Bajt_ktory = "L" & Ktora
            Uprawnienia = "A" & My_Recordset.Fields(Bajt_ktory).Value
            Bajt = "A" & My_Recordset.Fields(Bajt_ktory).Value
            ' The "A" prefix turns an empty field into exactly "A". A stored value that is not 8
            ' characters long also gives a length other than 9. In both cases the rights start
            ' from "7F002400"; otherwise the prefix is removed again.
            If Uprawnienia = "A" Or Len(Uprawnienia) <> 9 Then
                Uprawnienia = "7F002400"
            Else
                Uprawnienia = Mid(Uprawnienia, 2, 8)
            End If
        End If

        ' Only the last byte (hex characters 7 and 8) is edited, as an 8-character bit string.
        uprawnienia1 = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))
        uprawnienia2 = "00000000"
        ' KtoryGS n sets character 8-n to "1" and keeps the other bits. For example, "00000000"
        ' with KtoryGS=2 becomes "00000100", and KtoryGS=7 sets the first character. Bits set
        ' earlier stay set.
        If (KtoryGS = "00") Or (KtoryGS = "0") Then
            uprawnienia2 = Mid(uprawnienia1, 1, 7) & "1"
        Else
            If (KtoryGS = "01") Or (KtoryGS = "1") Then
                uprawnienia2 = Mid(uprawnienia1, 1, 6) & "1" & Mid(uprawnienia1, 8, 1)
            Else
                If (KtoryGS = "02") Or (KtoryGS = "2") Then
                    uprawnienia2 = Mid(uprawnienia1, 1, 5) & "1" & Mid(uprawnienia1, 7, 2)
                Else
                    If (KtoryGS = "03") Or (KtoryGS = "3") Then
                        uprawnienia2 = Mid(uprawnienia1, 1, 4) & "1" & Mid(uprawnienia1, 6, 3)
                    Else
                        If (KtoryGS = "04") Or (KtoryGS = "4") Then
                            uprawnienia2 = Mid(uprawnienia1, 1, 3) & "1" & Mid(uprawnienia1, 5, 4)
                        Else
                            If (KtoryGS = "05") Or (KtoryGS = "5") Then
                                uprawnienia2 = Mid(uprawnienia1, 1, 2) & "1" & Mid(uprawnienia1, 4, 5)
                            Else
                                If (KtoryGS = "06") Or (KtoryGS = "6") Then
                                    uprawnienia2 = Mid(uprawnienia1, 1, 1) & "1" & Mid(uprawnienia1, 3, 6)
                                Else
                                    If (KtoryGS = "07") Or (KtoryGS = "7") Then
                                        uprawnienia2 = "1" & Mid(uprawnienia1, 2, 7)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The first three bytes are always rewritten as 7F0024, whatever was stored before.
        Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(uprawnienia2)

        ' The row is updated here, before the controller is written. A later controller failure
        ' still leaves the new rights and date saved.
        My_Recordset.Fields(Bajt_ktory).Value = Uprawnienia
        If Bezterminowa.Checked = False Then
            Dim data_waznosci As Date
            data_waznosci = Do_dnia.Value
            ' Adding 100 and taking two characters pads to two digits. For example, month 3 gives
            ' "103", which becomes "03", so the date is written as yyyy-MM-dd.
            My_Recordset.Fields("Wazna").Value = data_waznosci.Year & "-" & Mid(data_waznosci.Month + 100, 2, 2) & "-" &
            Mid(data_waznosci.Day + 100, 2, 2)

        Else
            ' A card with no end date is saved with an empty Wazna.
            My_Recordset.Fields("Wazna").Value = ""
        End If
        My_Recordset.Update()
        My_Recordset.Close()
        My_Connection.Close()
        ' The errors caught here are those that occurred after the last Err check, including the
        ' Update. In that case the controller is not contacted.
        If Err.Number <> 0 Then
            MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Wpisanie_jednej_karty_do_jednego_sterownika()
        Me.Refresh()

        ' Success is accepted in three layouts of the Od…A values: card in 4-7 with rights in
        ' 8-11, card in 6-12 with rights in 13-16, or card in 6-9 with rights in 13-16. Any one
        ' match counts.
        If (Od4A & Od5A & Od6A & Od7A = Karta) And (Od8A & Od9A & Od10A & Od11A = Uprawnienia) Then
            MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            If (Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A = Karta) And (Od13A & Od14A & Od15A & Od16A = Uprawnienia) Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                If (Od6A & Od7A & Od8A & Od9A = Karta) And (Od13A & Od14A & Od15A & Od16A = Uprawnienia) Then
                    MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
                Else
                    MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same selection check as the write handler, then calls the check routine without
    ''' changing the database.
    ''' </summary>
    Private Sub Klawisz_Sprawdz_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Sprawdz_karte.Click
        On Error Resume Next
        If (Len(txtKod.Text) > 0) And (KtoryGS >= 0 And KtoryGS < 8) And (Ktora >= 0 And Ktora < 200) Then
            Autonumer = CInt(txtKod.Text)
        Else
            MsgBox("Proszę odczytać kartę i zaznaczyć pokój", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Sprawdzenie_jednej_karty_w_sterowniku_hotelowym()
        Me.Refresh()

    End Sub
End Class
End Namespace
