' Manages the hotel's card list form. On load it fills the hour picker, clears both grids and
' reads reader settings stored with GetSetting, then a one-shot timer fills the room-line grid
' from table hotelgate and the card grid from table hotel. F1, F2 and F3 refill the card grid in
' three ways, and the navigation keys drop the current pick. Clicking a row in either grid copies
' its cells into variables and edit fields kept outside these methods. Every handler runs under On
' Error Resume Next, so a failing statement is skipped and the next one runs.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Fills the hour list, restores the saved hour and reads the reader settings. The database
    ''' loads are left to Timer_otwieranie_formy, so they run from the message loop after Load
    ''' returns rather than inside it.
    ''' </summary>
    Private Sub Karty_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The first item is blank so the hour can be left unset. The list then holds 01:00 through
        ' 23:00, 24 items in all.
        cboDoba.Items.Add("     ")
        cboDoba.Items.Add("01:00")
        cboDoba.Items.Add("02:00")
        cboDoba.Items.Add("03:00")
        cboDoba.Items.Add("04:00")
        cboDoba.Items.Add("05:00")
        cboDoba.Items.Add("06:00")
        cboDoba.Items.Add("07:00")
        cboDoba.Items.Add("08:00")
        cboDoba.Items.Add("09:00")
        cboDoba.Items.Add("10:00")
        cboDoba.Items.Add("11:00")
        cboDoba.Items.Add("12:00")
        cboDoba.Items.Add("13:00")
        cboDoba.Items.Add("14:00")
        cboDoba.Items.Add("15:00")
        cboDoba.Items.Add("16:00")
        cboDoba.Items.Add("17:00")
        cboDoba.Items.Add("18:00")
        cboDoba.Items.Add("19:00")
        cboDoba.Items.Add("20:00")
        cboDoba.Items.Add("21:00")
        cboDoba.Items.Add("22:00")
        cboDoba.Items.Add("23:00")

        ' Restores the value stored under DobaHotelowa. When nothing is stored, the default is an
        ' empty string.
        cboDoba.Text = GetSetting(My.Application.Info.Title, "Properties", "DobaHotelowa", "")

        Tabela_Karty.Rows.Clear()
        Tabela_Pokoje.Rows.Clear()
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "")
        Port = GetSetting(My.Application.Info.Title, "Properties", "Port", "")
        ' Reader kind "0" clears the reader and its port. Kind "3" loads PortCz and sets
        ' CzytnikKart to an empty string. Any other kind leaves both as they were before this form
        ' loaded, while Port is read in every case.
        If RodzajCzytnika = "0" Then
            CzytnikKart = Nothing
            PortCz = ""
        Else
            If RodzajCzytnika = "3" Then
                PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
                CzytnikKart = ""
            End If
        End If

        Timer_otwieranie_formy.Enabled = True
    End Sub
    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        On Error Resume Next
        ' The timer is disabled first so the tick runs once per load. The room grid is filled
        ' before the card grid.
        Timer_otwieranie_formy.Enabled = False

        Call Wpisz_nazwy_pokoi()


        Call Wpisz_wszystkie_karty()

    End Sub
    Private Sub Karty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Dim KeyAscii As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        ' While Fr_klawisze is disabled, every key is ignored.
        If Fr_klawisze.Enabled = False Then Exit Sub


        If KeyAscii = System.Windows.Forms.Keys.F1 Then

            Call Wpisz_wszystkie_karty()

        ElseIf KeyAscii = System.Windows.Forms.Keys.F2 Then

            Call Wpisz_karty_goscia()

        ElseIf KeyAscii = System.Windows.Forms.Keys.F3 Then

            Call Wpisz_karty_personelu()

        ElseIf KeyAscii = System.Windows.Forms.Keys.PageUp Then
            ' PageUp and PageDown move focus to the card grid. They reset the highlight to white
            ' and clear the edit frame, so a row reached by keys is not shown as picked.
            Tabela_Karty.Focus()
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Call Czyszczenie_ramki_edycja()

        ElseIf KeyAscii = System.Windows.Forms.Keys.PageDown Then
            Tabela_Karty.Focus()
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Call Czyszczenie_ramki_edycja()

        ElseIf KeyAscii = System.Windows.Forms.Keys.Down Then
            ' Up and Down do the same as PageUp and PageDown but leave focus where it is.
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Call Czyszczenie_ramki_edycja()


        ElseIf KeyAscii = System.Windows.Forms.Keys.Up Then
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Call Czyszczenie_ramki_edycja()

        ElseIf KeyAscii = System.Windows.Forms.Keys.Oemtilde Then

        End If
    End Sub
    Private Sub Tabela_Karty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabela_Karty.Click
        On Error Resume Next
        ' Yellow marks the row as picked, and the key handlers set it back to white. If CurrentRow
        ' is Nothing, each following statement errors and is skipped, so the fields keep their old
        ' values.
        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow

        ' Lp goes to both Autonumer and txtKod. NumKarty goes to KartaNumer and txtNumKarty, and
        ' Nazwisko goes to three targets.
        Autonumer = Tabela_Karty.CurrentRow.Cells("Lp").Value

        KartaNumer = Tabela_Karty.CurrentRow.Cells("NumKarty").Value

        Nazwisko_goscia.Text = Tabela_Karty.CurrentRow.Cells("Nazwisko").Value
        edycjaNazwisko.Text = Tabela_Karty.CurrentRow.Cells("Nazwisko").Value
        Jakie_nazwisko = Tabela_Karty.CurrentRow.Cells("Nazwisko").Value
        txtNumKarty.Text = Tabela_Karty.CurrentRow.Cells("NumKarty").Value
        txtKod.Text = Tabela_Karty.CurrentRow.Cells("Lp").Value

        ' Only "G" and "P" change the radio buttons. Any other type leaves the previous choice
        ' checked.
        If Tabela_Karty.CurrentRow.Cells("Typ").Value = "G" Then
            Karta_goscia.Checked = True
        ElseIf Tabela_Karty.CurrentRow.Cells("Typ").Value = "P" Then
            Karta_personelu.Checked = True
        End If

    End Sub
    Private Sub Tabela_Pokoje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabela_Pokoje.Click
        On Error Resume Next
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        ' Takes the room, line and GS cells of the clicked room-line row, and later the room once
        ' more into Ktory_pokoj.
        Numer_pokoju.Text = Tabela_Pokoje.CurrentRow.Cells("Pokój").Value
        Ktora = Tabela_Pokoje.CurrentRow.Cells("Linia").Value
        KtoryGS = Tabela_Pokoje.CurrentRow.Cells("GS").Value

        ' An empty cell reads as "", so the room's line isn't reached at the previous room's address.
        TypBR = "" & Tabela_Pokoje.CurrentRow.Cells("Typ_BR").Value
        AdresBR = "" & Tabela_Pokoje.CurrentRow.Cells("Adres_BR").Value
        PortBR = "" & Tabela_Pokoje.CurrentRow.Cells("Port_BR").Value

        Ktory_pokoj = Tabela_Pokoje.CurrentRow.Cells("Pokój").Value
    End Sub
    Private Sub Wpisz_nazwy_pokoi()
        On Error Resume Next
        ' The grid is emptied first, so a repeated call rebuilds the grid instead of appending to
        ' it.
        Tabela_Pokoje.Rows.Clear()
        Dim tempConnection As ADODB.Connection
        Dim rstListaKart As ADODB.Recordset
        Dim strSQL As String
        strSQL = "SELECT * FROM hotelgate order by Num"

        tempConnection = New ADODB.Connection
        tempConnection.Open(string_bazy)


        rstListaKart = New ADODB.Recordset
        rstListaKart.ActiveConnection = tempConnection
        rstListaKart.Open(strSQL, tempConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The State check ends the loop at once when Open failed and its error was skipped.
        Do While rstListaKart.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rstListaKart.EOF <> True
            ' Concatenating onto "a" turns both a Null and an empty Ln0 into plain "a", so either
            ' one skips the line. Ln1 to Ln7 are tested the same way.
            If "a" & rstListaKart.Fields("Ln0").Value = "a" Then
            Else
                ' Each filled line becomes its own row holding the line value, its kind, the room
                ' number Num, a two-digit line index, and the record's Typ, Rodzaj, Adres and
                ' Port. A record with only Ln0 and Ln3 set gives two rows indexed "00" and "03".
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln0").Value, rstListaKart.Fields("Ln0_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "00", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)

            End If

            If "a" & rstListaKart.Fields("Ln1").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln1").Value, rstListaKart.Fields("Ln1_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "01", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln2").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln2").Value, rstListaKart.Fields("Ln2_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "02", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln3").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln3").Value, rstListaKart.Fields("Ln3_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "03", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln4").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln4").Value, rstListaKart.Fields("Ln4_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "04", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln5").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln5").Value, rstListaKart.Fields("Ln5_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "05", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln6").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln6").Value, rstListaKart.Fields("Ln6_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "06", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            If "a" & rstListaKart.Fields("Ln7").Value = "a" Then
            Else
                Tabela_Pokoje.Rows.Add(rstListaKart.Fields("Ln7").Value, rstListaKart.Fields("Ln7_rodzaj").Value, _
                rstListaKart.Fields("Num").Value, "07", rstListaKart.Fields("Typ").Value, rstListaKart.Fields("Rodzaj").Value, rstListaKart.Fields("Adres").Value, rstListaKart.Fields("Port").Value)
            End If

            rstListaKart.MoveNext()
        Loop
        rstListaKart.Close()
        tempConnection.Close()

        ' Rows arrive in Num order, one record at a time, and are then sorted by the Pokój column.
        ' Turning off SortMode afterwards keeps a header click from reordering them.
        Tabela_Pokoje.Sort(Tabela_Pokoje.Columns("Pokój"), System.ComponentModel.ListSortDirection.Ascending)
        Tabela_Pokoje.Columns("Pokój").SortMode = DataGridViewColumnSortMode.NotSortable

    End Sub
    Private Sub Wpisz_karty_goscia()
        On Error Resume Next
        ' Klawisz_Sprawdz_karte and Klawisz_Nowa_pozycja are turned on at every refill of the
        ' guest list.
        Klawisz_Sprawdz_karte.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True


        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' Selection, edit frame and rows are all cleared before the query, so no field keeps a row
        ' that is about to vanish.
        Call Czyszczenie_ramki_edycja()
        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()

        Dim tempConnection As ADODB.Connection
        Dim rstListaKart As ADODB.Recordset
        Dim strSQL As String
        strSQL = "SELECT * FROM hotel WHERE [Typ] = 'G' ORDER BY Lp"

        tempConnection = New ADODB.Connection
        tempConnection.Open(string_bazy)

        rstListaKart = New ADODB.Recordset
        rstListaKart.ActiveConnection = tempConnection
        rstListaKart.Open(strSQL, tempConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim Waznosc As String

        ' Dropping Maximum to 0 first forces Value down to 0 before the new limit is set. The
        ' limit here is fixed at 4000, so past 4000 rows the increment raises an error that is
        ' skipped, and loading goes on with the bar full.
        Tasma.Maximum = 0
        Tasma.Maximum = 4000
        Tasma.Value = 0

        ' RecordCount > 0 skips the loop both for an empty result and when Open failed.
        If rstListaKart.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rstListaKart.RecordCount > 0 Then

            Do While rstListaKart.EOF <> True

                ' Prefixing "" turns a Null Wazna into an empty string for the grid.
                Waznosc = "" & rstListaKart.Fields("Wazna").Value

                ' Cells are added in the order Lp, Nazwisko, Typ, validity, NumKarty.
                Tabela_Karty.Rows.Add(rstListaKart.Fields("Lp").Value, rstListaKart.Fields("Nazwisko").Value, rstListaKart.Fields("Typ").Value, Waznosc, rstListaKart.Fields("NumKarty").Value)
                Tasma.Value = Tasma.Value + 1
                rstListaKart.MoveNext()
            Loop
        End If

        ' The bar is reset once loading ends, while the grid keeps its rows.
        Tasma.Value = 0
        rstListaKart.Close()
        tempConnection.Close()


    End Sub

    ''' <summary>
    ''' Runs the same steps as Wpisz_karty_goscia but without the type filter, so every card in
    ''' table hotel is listed in Lp order.
    ''' </summary>
    Private Sub Wpisz_wszystkie_karty()
        On Error Resume Next

        Klawisz_Sprawdz_karte.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True

        Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Call Czyszczenie_ramki_edycja()
        Tabela_Karty.Rows.Clear()
        Tabela_Karty.Refresh()

        Dim tempConnection As ADODB.Connection
        Dim rstListaKart As ADODB.Recordset
        Dim strSQL As String
        strSQL = "SELECT * FROM hotel ORDER BY Lp"

        tempConnection = New ADODB.Connection
        tempConnection.Open(string_bazy)

        rstListaKart = New ADODB.Recordset
        rstListaKart.ActiveConnection = tempConnection
        rstListaKart.Open(strSQL, tempConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim Waznosc As String


        Tasma.Maximum = 0
        ' With a static cursor, RecordCount is the true row count, so here the bar ends exactly
        ' full. For an empty table the maximum stays 0 and the loop is skipped.
        Tasma.Maximum = rstListaKart.RecordCount
        Tasma.Value = 0

        If rstListaKart.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rstListaKart.RecordCount > 0 Then

            Do While rstListaKart.EOF <> True

                Waznosc = "" & rstListaKart.Fields("Wazna").Value

                Tabela_Karty.Rows.Add(rstListaKart.Fields("Lp").Value, rstListaKart.Fields("Nazwisko").Value, rstListaKart.Fields("Typ").Value, Waznosc, rstListaKart.Fields("NumKarty").Value)

                Tasma.Value = Tasma.Value + 1
                rstListaKart.MoveNext()
            Loop
        End If

        ' The bar returns to 0 before the recordset and connection are closed.
        Tasma.Value = 0
        rstListaKart.Close()
        tempConnection.Close()


    End Sub


End Class
End Namespace
