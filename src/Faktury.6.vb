' Invoice form code for the hotel application, covering three jobs. It resets and hides the
' seller-details panel. It spells a money amount out in Polish words, where Slownie splits the
' amount string by length and passes digit slices to Jednostki, Dziesiatki and Setki. It fills the
' TabelaWykazFaktur grid from the faktury table through an ADODB connection built from
' string_bazy. It also rewrites client NIP values in the klienci table and starts invoice
' printing.
Namespace Hotel
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties every seller text box, hides the frmSprzedawca panel, re-enables the VAT invoice
    ''' button and returns cboFunkcje to its first entry.
    ''' </summary>
    Private Sub KlawiszSprzedawcaAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KlawiszSprzedawcaAnuluj.Click
        ' With On Error Resume Next, an assignment that fails is skipped and the remaining resets
        ' still run.
        On Error Resume Next
        txtNazwaDokumentu.Text = ""
        txtNazwaSprzedawcy1.Text = ""
        txtNazwaSprzedawcy2.Text = ""
        txtAdresSprzedawcy.Text = ""
        txtKodMiastoSprzedawcy.Text = ""
        txtNIPSprzedawcy.Text = ""
        txtNazwaBankuSprzedawcy.Text = ""
        txtNumerKontaSprzedawcy.Text = ""
        txtWystawiajacySprzedawcy.Text = ""
        frmSprzedawca.Visible = False
        Klawisz_FakturaVAT.Enabled = True
        ' The string "0" is converted to the integer index 0.
        cboFunkcje.SelectedIndex = "0"

    End Sub

    ''' <summary>
    ''' Maps a single digit character "1" to "9" to its Polish word plus a trailing space. "0", an
    ''' empty string or anything else returns "", which lets callers pass zero digits without
    ''' special cases.
    ''' </summary>
    Function Jednostki(ByVal Liczba)
        On Error Resume Next
        Dim T_Jednostki As String = ""
        If Liczba = "1" Then T_Jednostki = "jeden " _
          Else If Liczba = "2" Then T_Jednostki = "dwa " _
            Else If Liczba = "3" Then T_Jednostki = "trzy " _
              Else If Liczba = "4" Then T_Jednostki = "cztery " _
                Else If Liczba = "5" Then T_Jednostki = "pięć " _
                  Else If Liczba = "6" Then T_Jednostki = "sześć " _
                    Else If Liczba = "7" Then T_Jednostki = "siedem " _
                      Else If Liczba = "8" Then T_Jednostki = "osiem " _
                        Else If Liczba = "9" Then T_Jednostki = "dziewięć "

        Jednostki = T_Jednostki

    End Function

    ''' <summary>
    ''' Expects a two-character slice. A leading "1" picks a word from the teens table. A leading
    ''' "2" to "9" picks the tens word and appends the unit word of the second digit. A leading "0"
    ''' gives only the unit word, and any other first character gives "".
    ''' </summary>
    Function Dziesiatki(ByVal Liczba)
        On Error Resume Next
        Dim T_Dziesiatki As String = ""
        If Mid(Liczba, 1, 1) = "1" Then
            If Liczba = "10" Then T_Dziesiatki = "dziesięć " _
              Else If Liczba = "11" Then T_Dziesiatki = "jedenaście " _
                Else If Liczba = "12" Then T_Dziesiatki = "dwanaście " _
                  Else If Liczba = "13" Then T_Dziesiatki = "trzynaście " _
                    Else If Liczba = "14" Then T_Dziesiatki = "czternaście " _
                      Else If Liczba = "15" Then T_Dziesiatki = "piętnaście " _
                        Else If Liczba = "16" Then T_Dziesiatki = "szesnaście " _
                          Else If Liczba = "17" Then T_Dziesiatki = "siedemnaście " _
                            Else If Liczba = "18" Then T_Dziesiatki = "osiemnaście " _
                              Else If Liczba = "19" Then T_Dziesiatki = "dziewiętnaście "
        Else If Mid(Liczba, 1, 1) = "2" Then
            T_Dziesiatki = "dwadzieścia "
            ' For example, "25" gives "dwadzieścia " & " " & "pięć ", and "20" gives "dwadzieścia
            ' " because Jednostki("0") is empty.
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "3" Then
            T_Dziesiatki = "trzydzieści "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "4" Then
            T_Dziesiatki = "czterdzieści "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "5" Then
            T_Dziesiatki = "pięćdziesiąt "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "6" Then
            T_Dziesiatki = "sześćdziesiąt "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "7" Then
            T_Dziesiatki = "siedemdziesiąt "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "8" Then
            T_Dziesiatki = "osiemdziesiąt "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "9" Then
            T_Dziesiatki = "dziewięćdziesiąt "
            T_Dziesiatki = T_Dziesiatki & " " & Jednostki(Mid(Liczba, 2, 1))
        Else If Mid(Liczba, 1, 1) = "0" Then
            ' Covers slices such as "07", which yields "siedem ", and "00", which yields "".
            T_Dziesiatki = Jednostki(Mid(Liczba, 2, 1))
        End If
        Dziesiatki = T_Dziesiatki

    End Function

    ''' <summary>
    ''' Maps the hundreds digit to its word. "0" returns "", so an amount like 1050 adds no hundreds
    ''' word.
    ''' </summary>
    Function Setki(ByVal Liczba)
        On Error Resume Next
        Dim T_Setki As String = ""
        If Liczba = "1" Then T_Setki = "sto " _
          Else If Liczba = "2" Then T_Setki = "dwieście " _
            Else If Liczba = "3" Then T_Setki = "trzysta " _
              Else If Liczba = "4" Then T_Setki = "czterysta " _
                Else If Liczba = "5" Then T_Setki = "pięćset " _
                  Else If Liczba = "6" Then T_Setki = "sześćset " _
                    Else If Liczba = "7" Then T_Setki = "siedemset " _
                      Else If Liczba = "8" Then T_Setki = "osiemset " _
                        Else If Liczba = "9" Then T_Setki = "dziewięćset "

        Setki = T_Setki

    End Function

    ''' <summary>
    ''' Treats the last three characters as a separator and two decimal digits, so the whole-złoty
    ''' part is the first Len-3 characters. Each length from 4 to 10 supports one to seven whole
    ''' digits. Any other length produces only the "NN/100" suffix.
    ''' </summary>
    Function Slownie(ByVal Liczba)
        On Error Resume Next
        Dim T_Liczba As String = ""
        ' Len 4 means one whole digit. For example, "5,00" becomes "pięć zł " followed by "
        ' 00/100".
        If Len(Liczba) = "4" Then
            T_Liczba = Jednostki(Mid(Liczba, 1, 1)) & "zł "
        ElseIf Len(Liczba) = "5" Then
            T_Liczba = Dziesiatki(Mid(Liczba, 1, 2)) & "zł "
        ElseIf Len(Liczba) = "6" Then
            T_Liczba = Setki(Mid(Liczba, 1, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 2, 2)) & "zł "
        ElseIf Len(Liczba) = "7" Then
            ' Four whole digits, traced with "1250,75": "jeden tys " + "dwieście " +
            ' Dziesiatki("50") + "zł ". The grosze step then appends " 75/100".
            T_Liczba = Jednostki(Mid(Liczba, 1, 1)) & "tys "
            T_Liczba = T_Liczba & Setki(Mid(Liczba, 2, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 3, 2)) & "zł "
        ElseIf Len(Liczba) = "8" Then
            T_Liczba = Dziesiatki(Mid(Liczba, 1, 2)) & "tys "
            T_Liczba = T_Liczba & Setki(Mid(Liczba, 3, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 4, 2)) & "zł "
        ElseIf Len(Liczba) = "9" Then
            T_Liczba = Setki(Mid(Liczba, 1, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 2, 2)) & "tys "
            T_Liczba = T_Liczba & Setki(Mid(Liczba, 4, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 5, 2)) & "zł "
        ElseIf Len(Liczba) = "10" Then
            T_Liczba = Jednostki(Mid(Liczba, 1, 1)) & "mln "
            T_Liczba = T_Liczba & Setki(Mid(Liczba, 2, 1))
            ' For millions, "tys " is dropped only when the three thousands digits are "000". For
            ' example, "1000500,00" gives "jeden mln pięćset zł  00/100".
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 3, 2)) & IIf(Mid(Liczba, 2, 3) = "000", "", "tys ")
            T_Liczba = T_Liczba & Setki(Mid(Liczba, 5, 1))
            T_Liczba = T_Liczba & Dziesiatki(Mid(Liczba, 6, 2)) & "zł "
        End If
        ' Mid(Liczba, Len-1, 2) takes the last two characters as the grosze, written as a fraction
        ' of 100.
        T_Liczba = T_Liczba & " " & Mid(Liczba, Len(Liczba) - 1, 2) & "/100"
        Slownie = T_Liczba


    End Function

    ''' <summary>
    ''' Rebuilds the invoice list each time it runs. It styles and positions the grid, recreates its
    ''' six columns, and loads matching faktury rows ordered by Lp.
    ''' </summary>
    Private Sub KlawiszPokazFaktury_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KlawiszPokazFaktury.Click

        TabelaWykazFaktur.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaWykazFaktur.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        TabelaWykazFaktur.Height = "650"
        TabelaWykazFaktur.Location = New Point(3, 60)
        TabelaWykazFaktur.Visible = True

        ' Rows and columns are cleared first so that repeated clicks do not add a second set of
        ' columns with the same names.
        TabelaWykazFaktur.Rows.Clear()
        TabelaWykazFaktur.Columns.Clear()
        TabelaWykazFaktur.Columns.Add("NrFakt", "Numer")
        TabelaWykazFaktur.Columns("NrFakt").Width = "90"
        TabelaWykazFaktur.Columns("NrFakt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        TabelaWykazFaktur.Columns.Add("DataFakt", "Data")
        TabelaWykazFaktur.Columns("DataFakt").Width = "90"
        TabelaWykazFaktur.Columns("DataFakt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        TabelaWykazFaktur.Columns.Add("Klient", "Klient")
        TabelaWykazFaktur.Columns("Klient").Width = "290"
        TabelaWykazFaktur.Columns("Klient").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        TabelaWykazFaktur.Columns.Add("WarNetto", "Netto")
        TabelaWykazFaktur.Columns("WarNetto").Width = "100"
        TabelaWykazFaktur.Columns("WarNetto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        TabelaWykazFaktur.Columns.Add("WarVAT", "VAT")
        TabelaWykazFaktur.Columns("WarVAT").Width = "100"
        TabelaWykazFaktur.Columns("WarVAT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        TabelaWykazFaktur.Columns.Add("WarBrutto", "Brutto")
        TabelaWykazFaktur.Columns("WarBrutto").Width = "100"
        TabelaWykazFaktur.Columns("WarBrutto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim objekt As New ADODB.Connection
        Dim sql As String
        Dim otwarte As Integer
        Dim Rekord As ADODB.Recordset


        objekt = New ADODB.Connection
        ' The connection string comes from string_bazy. Unlike the seller-cancel handler, this
        ' method has no On Error Resume Next, so a failure to open raises an exception.
        objekt.Open(string_bazy)

        otwarte = objekt.State
        ' In ADO, State 1 is adStateOpen. If the connection did not open, the grid keeps only its
        ' headers.
        If otwarte = 1 Then
            ' Only rows whose KodProduktu starts with the literal prefix in the LIKE pattern are
            ' listed.
            sql = ("SELECT * FROM faktury WHERE [KodProduktu] LIKE 'xxx%' ORDER BY Lp")
            Rekord = New ADODB.Recordset
            Rekord.ActiveConnection = objekt
            Rekord.Open(sql, objekt, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)


            Do While Rekord.EOF = False

                ' The field order matches the column order added above: Numer, Data, Klient,
                ' Netto, VATkwota, Brutto.
                TabelaWykazFaktur.Rows.Add(Rekord.Fields("Numer").Value, Rekord.Fields("Data").Value, Rekord.Fields("Klient").Value, _
                 Rekord.Fields("Netto").Value, Rekord.Fields("VATkwota").Value, Rekord.Fields("Brutto").Value)

                Rekord.MoveNext()
            Loop

            Rekord.Close()

        End If

        ' The connection is closed whether or not the recordset branch ran.
        objekt.Close()

    End Sub

    ''' <summary>
    ''' Walks every klienci row and replaces each non-null NIP with the result of
    ''' Przekszatalcanie_w_liczbe, then shows "koniec" when done. No State check is made before the
    ''' recordset is opened.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim objekt As New ADODB.Connection
        Dim sql As String
        Dim otwarte As Integer
        Dim Rekord As ADODB.Recordset


        sql = ("SELECT * FROM klienci ORDER BY Lp")

        objekt = New ADODB.Connection
        objekt.Open(string_bazy)

        otwarte = objekt.State

        Rekord = New ADODB.Recordset
        Rekord.ActiveConnection = objekt
        ' The optimistic lock type is what lets the Rekord.Update calls below write the changed
        ' values back.
        Rekord.Open(sql, objekt, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Do While Rekord.EOF = False
            ' Null NIP values are left untouched, because assigning DBNull to a String would fail.
            If Not IsDBNull(Rekord.Fields("NIP").Value) Then
                Dim nipKlienta As String = Rekord.Fields("NIP").Value
                nipKlienta = Przekszatalcanie_w_liczbe(nipKlienta)
                Rekord.Fields("NIP").Value = nipKlienta
            End If

            ' Update runs for every row, including rows whose NIP was skipped.
            Rekord.Update()
            Rekord.MoveNext()

        Loop

        Rekord.Close()

        objekt.Close()

        MsgBox("koniec")

    End Sub

    ''' <summary>
    ''' The Button1 click is routed to DrukowanieFaktury, which does the actual invoice printing.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DrukowanieFaktury()
    End Sub

End Class
End Namespace
