' Fills the reception booking grid from the database in two passes over one ADODB connection. The
' first pass reads hotelgate records. For each record with Typ E1 and Rodzaj 32 it adds eight room
' columns and remembers that record's Num in hex. The second pass reads twenty days of rezerwacje
' rows, starting at the picker date, and places each row's L<hex>G0 to G7 fields under those
' columns. The column order and the cell order both come from the same list, so the two passes
' must stay in step.
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    Private Sub Wpisz_rezerwacje()
        ' A failing statement is skipped and the method carries on. A missing field or a bad value
        ' therefore leaves gaps instead of stopping the load, and the grid may end up only partly
        ' built.
        On Error Resume Next
        ' Clearing rows and columns rebuilds the grid from empty on each call. This lets the row
        ' counter r below count from index 0.
        Me.Tabela_rezerwacje.Rows.Clear()
        Me.Tabela_rezerwacje.Columns.Clear()

        Dim obiekt_bazy As New ADODB.Connection

        obiekt_bazy.Open(Zmienne_publiczne.string_bazy)

        ' Ordering by Lp fixes the order in which room columns are added. Each record's rooms
        ' receive the L<hex Num>G* values, the fields the booking is saved under.
        Dim zapytanie As String = "SELECT * FROM hotelgate ORDER BY Lp"
        Dim RS As New ADODB.Recordset
        Dim Linie As New List(Of String)

        RS.ActiveConnection = obiekt_bazy
        RS.Open(zapytanie, obiekt_bazy, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Me.Tabela_rezerwacje.Columns.Add("col_Data", "Data")
        Me.Tabela_rezerwacje.Columns("col_Data").Width = 70
        Me.Tabela_rezerwacje.Columns("col_Data").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' This hidden column holds Dz_tyg, so each row's second value gets its own cell ahead of
        ' the room columns.
        Me.Tabela_rezerwacje.Columns.Add("col_D_tyg", "")
        Me.Tabela_rezerwacje.Columns("col_D_tyg").Visible = False

        If RS.State = ADODB.ObjectStateEnum.adStateOpen AndAlso RS.RecordCount > 0 Then
            Do While RS.EOF = False
                If RS.Fields("Typ").Value = "E1" And RS.Fields("Rodzaj").Value = "32" Then
                    ' Linie keeps the hex Num values in the same order as the column groups are
                    ' added, which is the order the second pass reads fields in.
                    Linie.Add(Dec_Hex(RS.Fields("Num").Value))
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln0").Value, "" & RS.Fields("Ln0").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln0").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln0").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    ' Prefixing "a" turns a Null or empty Ln0 into exactly "a", so blank slots are
                    ' hidden along with those marked P or X. The hidden column still exists, so
                    ' the cell positions stay aligned.
                    If "a" & RS.Fields("Ln0").Value = "a" Or RS.Fields("Ln0_rodzaj").Value = "P" Or RS.Fields("Ln0_rodzaj").Value = "X" Then
                        ' Indexing by Count - 1 targets the column just added, even when its name
                        ' is blank or shared with another column.
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln1").Value, "" & RS.Fields("Ln1").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln1").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln1").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln1").Value = "a" Or RS.Fields("Ln1_rodzaj").Value = "P" Or RS.Fields("Ln1_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln2").Value, "" & RS.Fields("Ln2").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln2").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln2").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln2").Value = "a" Or RS.Fields("Ln2_rodzaj").Value = "P" Or RS.Fields("Ln2_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln3").Value, "" & RS.Fields("Ln3").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln3").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln3").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln3").Value = "a" Or RS.Fields("Ln3_rodzaj").Value = "P" Or RS.Fields("Ln3_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln4").Value, "" & RS.Fields("Ln4").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln4").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln4").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln4").Value = "a" Or RS.Fields("Ln4_rodzaj").Value = "P" Or RS.Fields("Ln4_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln5").Value, "" & RS.Fields("Ln5").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln5").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln5").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln5").Value = "a" Or RS.Fields("Ln5_rodzaj").Value = "P" Or RS.Fields("Ln5_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln6").Value, "" & RS.Fields("Ln6").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln6").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln6").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln6").Value = "a" Or RS.Fields("Ln6_rodzaj").Value = "P" Or RS.Fields("Ln6_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                    Me.Tabela_rezerwacje.Columns.Add("" & RS.Fields("Ln7").Value, "" & RS.Fields("Ln7").Value)
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln7").Value).width = 60
                    Me.Tabela_rezerwacje.Columns.Item(RS.Fields("Ln7").Value).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    If "a" & RS.Fields("Ln7").Value = "a" Or RS.Fields("Ln7_rodzaj").Value = "P" Or RS.Fields("Ln7_rodzaj").Value = "X" Then
                        Me.Tabela_rezerwacje.Columns.Item(Me.Tabela_rezerwacje.Columns.Count - 1).Visible = False
                    End If
                End If
                RS.MoveNext()
            Loop
        End If
        RS.Close()
        Me.Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Dim od As Date
        Dim [do] As Date
        od = Rezerwacja_od_dnia.Value
        ' The range ends 20 days after the start. With the exclusive upper bound in the query, the
        ' start day and the next 19 days are loaded; a start on the 1st of a month covers the 1st
        ' through the 20th.
        [do] = od.AddDays(20).ToString

        Dim data_od As String
        Dim data_do As String
        ' Month and day are zero-padded by adding 100 and keeping the last two digits: month 3
        ' becomes 103, and Mid from position 2 gives 03. Comparing these year-month-day strings as
        ' text then follows calendar order.
        data_od = od.Year & "-" & Mid(od.Month + 100, 2, 2) & "-" & Mid(od.Day + 100, 2, 2)
        data_do = [do].Year & "-" & Mid([do].Month + 100, 2, 2) & "-" & Mid([do].Day + 100, 2, 2)
        Dim zapytanie_rezerwacje As String = "SELECT * FROM rezerwacje " & _
         " WHERE [Data] >= '" & data_od & "' AND [Data] < '" & data_do & "' ORDER BY Lp"
        Dim RS_rezerwacje As New ADODB.Recordset

        RS_rezerwacje.ActiveConnection = obiekt_bazy
        RS_rezerwacje.Open(zapytanie_rezerwacje, obiekt_bazy, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim r As Integer = 0
        Do While RS_rezerwacje.State = ADODB.ObjectStateEnum.adStateOpen AndAlso RS_rezerwacje.EOF = False
            ' Each room record adds 8 columns after the two fixed ones, filled from its own
            ' L<hex Num>G0 to G7 fields.
            Dim Wiersz As New List(Of Object) From {RS_rezerwacje.Fields("Data").Value, RS_rezerwacje.Fields("Dz_tyg").Value}
            For Each Linia As String In Linie
                For GS As Integer = 0 To 7
                    ' A VB local declared inside a loop without an initializer keeps its last
                    ' value. Resetting it to Nothing means a field that fails to read gives an
                    ' empty cell instead of repeating the previous value.
                    Dim Wartosc As Object = Nothing
                    Wartosc = RS_rezerwacje.Fields("L" & Linia & "G" & GS).Value
                    Wiersz.Add(Wartosc)
                Next
            Next
            ' The array holds 2 + 8 × Linie.Count values, one for each column added above and in
            ' the same order; with three room records that is 26.
            Me.Tabela_rezerwacje.Rows.Add(Wiersz.ToArray())
            ' r is the index of the row just added. Rows with Dz_tyg 6 are shaded gray and rows
            ' with 0 are shaded green; the first test compares as text and the second as a number.
            If RS_rezerwacje.Fields("Dz_tyg").Value = "6" Then
                Me.Tabela_rezerwacje.Rows.Item(r).DefaultCellStyle.BackColor = Drawing.Color.LightGray
            ElseIf RS_rezerwacje.Fields("Dz_tyg").Value = 0 Then
                Me.Tabela_rezerwacje.Rows.Item(r).DefaultCellStyle.BackColor = Drawing.Color.LightGreen
            End If
            r += 1
            RS_rezerwacje.MoveNext()
        Loop

        RS_rezerwacje.Close()
        obiekt_bazy.Close()
        ' The full-row selection set after the columns were built is replaced by cell selection
        ' once the rows are filled.
        Me.Tabela_rezerwacje.SelectionMode = DataGridViewSelectionMode.CellSelect
    End Sub

End Class
End Namespace
