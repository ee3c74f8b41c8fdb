' Builds an invoice on the form. A product typed or picked into the product fields is priced, may
' be stored as a new product in the produkty table, and is either added to the TabelaFaktury grid
' or written over one of its rows; the invoice totals are then recalculated. Saving writes every
' grid row and a closing Razem summary row to the faktury table through ADODB over string_bazy,
' takes the issuer from faktinfo, calls DrukowanieFaktury and resets the form. KodFaktury is the
' shared state: x means the next product is appended, and any other value means the current grid
' row is overwritten. Prices are handled as text with a comma decimal separator and rounded to two
' places at each step.
Imports ADODB

Namespace Hotel
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the product fields and pads the prices, offers to store a product that has no code,
    ''' then prices the line from quantity, net or gross unit price, VAT rate and discount percent
    ''' and puts it into TabelaFaktury.
    ''' </summary>
    Private Sub Klawisz_Produkt_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Produkt_Zapisz.Click
        ' Any runtime error skips only the failing statement and execution continues. A
        ' non-numeric quantity, price, VAT rate or discount is rejected before the line is
        ' calculated.
        On Error Resume Next
        ' An empty name ends the handler with no message, so clicking while the fields are blank
        ' does nothing.
        If Len(txtProduktNazwa.Text) = 0 Then
            Exit Sub
        End If
        If Len(txtProduktJm.Text) = "0" Then
            MsgBox("proszę wpisać jednostkę miary", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        If Len(txtProduktVAT.Text) = "0" Then
            MsgBox("proszę wpisać stawkę podatku VAT", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' The check fails only when both prices are empty. Either one alone is enough, because the
        ' pricing branches below derive the net from whichever price is present.
        If Len(txtProduktNetto.Text) = "0" And Len(txtProduktBrutto.Text) = "0" Then
            MsgBox("proszę wpisać cenę netto lub brutto", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If


        '-----> zaokrąglenie cen produktu --------------


        If Len(txtProduktBrutto.Text) > 0 Then
            ' Texts of one or two characters always get ,00 appended, and three-character texts
            ' do when they have no comma.
            If Len(txtProduktBrutto.Text) = 1 Then
                txtProduktBrutto.Text = txtProduktBrutto.Text & ",00"
            Else
                If Len(txtProduktBrutto.Text) = 2 Then
                    txtProduktBrutto.Text = txtProduktBrutto.Text & ",00"
                Else
                    If Len(txtProduktBrutto.Text) = 3 And InStr(txtProduktBrutto.Text, ",") = 0 Then
                        txtProduktBrutto.Text = txtProduktBrutto.Text & ",00"
                    Else
                        ' For other texts, ,00 is appended unless the text already has a comma.
                        ' For example, 1250 becomes 1250,00 while 12,50 and 12,5 are left as is.
                        If InStr(txtProduktBrutto.Text, ",") = 0 Then
                            txtProduktBrutto.Text = txtProduktBrutto.Text & ",00"

                        End If
                    End If
                End If
            End If
        End If

        ' The net price gets the same ,00 padding as the gross price above, so 5 becomes 5,00 and
        ' 7,5 stays as it is.
        If Len(txtProduktNetto.Text) > 0 Then
            If Len(txtProduktNetto.Text) = 1 Then
                txtProduktNetto.Text = txtProduktNetto.Text & ",00"
            Else
                If Len(txtProduktNetto.Text) = 2 Then
                    txtProduktNetto.Text = txtProduktNetto.Text & ",00"
                Else
                    If Len(txtProduktNetto.Text) = 3 And InStr(txtProduktNetto.Text, ",") = 0 Then
                        txtProduktNetto.Text = txtProduktNetto.Text & ",00"
                    Else
                        If InStr(txtProduktNetto.Text, ",") = 0 Then
                            txtProduktNetto.Text = txtProduktNetto.Text & ",00"

                        End If
                    End If
                End If
            End If
        End If

        '<----- zaokrąglenie cen produktu
        If Len(txtKodProduktu.Text) = "0" Then

            ' An empty product code means the product was not taken from the database, so the user
            ' is offered to store it as a new produkty record. If the user declines, the line can
            ' still be added to the invoice, just without a code.
            Dim OdpowiedzZapisu As Integer
            OdpowiedzZapisu = "0"

            OdpowiedzZapisu = MsgBox("Czy chcesz zapisać produkt do bazy?", MsgBoxStyle.YesNo, "Zalvanix")

            ' 6 is the value MsgBox returns for Yes.
            If OdpowiedzZapisu = "6" Then

                Dim connTowary As ADODB.Connection
                Dim rscmTowary As ADODB.Recordset

                Dim SqlTowary As String

                '------------------ połączenie z bazą danych -> 1 etap -------------
                connTowary = New ADODB.Connection
                connTowary = New ADODB.Connection
                connTowary.Open(string_bazy)
                Dim WartoscTowary As Integer
                WartoscTowary = connTowary.State
                If WartoscTowary = ADODB.ObjectStateEnum.adStateOpen = True Then


                    ' ------- ustalain wartości -----

                    SqlTowary = "SELECT * FROM produkty ORDER BY Lp"


                    If Len(txtKodProduktu.Text) = "0" Then
                        SqlTowary = "SELECT * FROM produkty ORDER BY Lp"

                        ' A static, optimistic recordset over the whole produkty table is opened
                        ' only so that AddNew and Update can append one record.
                        rscmTowary = New Recordset
                        rscmTowary.ActiveConnection = connTowary
                        rscmTowary.Open(SqlTowary, connTowary, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                        rscmTowary.AddNew()


                        rscmTowary.Fields("Nazwa").Value = txtProduktNazwa.Text
                        rscmTowary.Fields("Jm").Value = txtProduktJm.Text
                        ' Prices, VAT and stock are stored as typed, after the comma padding above
                        ' but before any discount is applied.
                        rscmTowary.Fields("Netto").Value = txtProduktNetto.Text
                        rscmTowary.Fields("VAT").Value = txtProduktVAT.Text
                        rscmTowary.Fields("Brutto").Value = txtProduktBrutto.Text
                        rscmTowary.Fields("Zapas").Value = txtProduktZapas.Text


                        rscmTowary.Update()

                        ' The Lp of the record just written is read back into the product code, so
                        ' the grid row and the later faktury record carry it. A repeated click,
                        ' for example after a missing quantity, no longer offers to save the
                        ' product again.
                        txtKodProduktu.Text = rscmTowary.Fields("Lp").Value

                        rscmTowary.Close()

                    End If ' <------- sprawdzenie pól --------
                End If ' ----> sprawdzenie czy połączyło z bazą
                connTowary.Close()

            End If ' <---- zapis produktu do bazy.
        End If ' <------- sprawdzenie czy produkt jest już w bazie


        ' A quantity is required to add a line. Without one, the closing message is shown and the
        ' grid is unchanged, although a product saved above stays saved.
        If Len(txtProduktIlosc.Text) > 0 Then ' ----> sprawdzenie czy jest wpisana ilosc


            Dim IleProduktow As String
            Dim Odkladka As String
            Dim OdkladkaVat As String
            Dim OdkladkaBrutto As String


            ' This is the ordinal for a new row: the current row count plus one, e.g. 4 when three
            ' lines exist. It is used only when appending.
            IleProduktow = TabelaFaktury.Rows.Count + 1
            Odkladka = "0"
            OdkladkaVat = "0"
            OdkladkaBrutto = "0"
            '-----> liczenie ceny produktu


            If Len(txtProduktNetto.Text) = "0" And Len(txtProduktBrutto.Text) = "0" Then
                MsgBox("Proszę wpisać cenę netto lub brutto", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            ' Quantity, VAT rate and discount must parse as numbers, and each price only when it
            ' is filled in. The discount box is reset to 0 after each line, so it passes unless
            ' the user clears it.
            If Not IsNumeric(txtProduktIlosc.Text) Or Not IsNumeric(txtProduktVAT.Text) Or Not IsNumeric(txtProduktUpust.Text) _
                Or (Len(txtProduktNetto.Text) > 0 And Not IsNumeric(txtProduktNetto.Text)) _
                Or (Len(txtProduktBrutto.Text) > 0 And Not IsNumeric(txtProduktBrutto.Text)) Then
                MsgBox("proszę wpisać poprawne liczby", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If


            ' The branch is chosen by which price is present. With only a net price, the discount
            ' is taken off the net unit price: net 100,00 with discount 10 gives 90,00. Quantity 3
            ' then gives net 270,00, VAT 23 gives 62,10, and gross is 332,10, the sum of the two
            ' already rounded amounts.
            If Len(txtProduktBrutto.Text) = "0" Then
                txtProduktNetto.Text = ((CDec(txtProduktNetto.Text) * (100 - CDec(txtProduktUpust.Text))) / 100).ToString("F2")
                ' ---- liczenie netto -----
                Odkladka = (CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)).ToString("F2")
                ' ---- Liczenie Vat -------
                OdkladkaVat = ((CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)) * (CDec(txtProduktVAT.Text) / "100")).ToString("F2")
                '----- Liczenie brutto -----
                OdkladkaBrutto = (CDec(Odkladka) + CDec(OdkladkaVat)).ToString("F2")

            ElseIf Len(txtProduktNetto.Text) = "0" Then
                ' With only a gross price, the net unit price is gross times 100/(VAT+100),
                ' reduced by the discount. Gross 123,00 at VAT 23 with no discount gives 100,00;
                ' quantity 2 then gives net 200,00, VAT 46,00 and gross 246,00. The line gross is
                ' rebuilt from net plus VAT, not taken from the typed gross.
                txtProduktNetto.Text = (CDec(txtProduktBrutto.Text) * ("100" / (CDec(txtProduktVAT.Text) + "100")) * (100 - CDec(txtProduktUpust.Text)) / 100).ToString("F2")
                Odkladka = (CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)).ToString("F2")
                OdkladkaVat = ((CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)) * (CDec(txtProduktVAT.Text) / "100")).ToString("F2")
                OdkladkaBrutto = (CDec(Odkladka) + CDec(OdkladkaVat)).ToString("F2")

            ElseIf Len(txtProduktNetto.Text) > 0 And Len(txtProduktBrutto.Text) > 0 Then

                Dim DzialanieVAT As String

                ' When both prices are given, Yes prices the line from the net and No derives the
                ' net from the gross, each with the discount applied. Afterwards the gross box is
                ' emptied, leaving only the net unit price.
                DzialanieVAT = MsgBox("czy podatek VAT ma być liczony od ceny netto?", MsgBoxStyle.YesNo, "Zalvanix")

                If DzialanieVAT = "6" Then
                    txtProduktNetto.Text = ((CDec(txtProduktNetto.Text) * (100 - CDec(txtProduktUpust.Text))) / 100).ToString("F2")
                    Odkladka = (CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)).ToString("F2")
                    OdkladkaVat = ((CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)) * (CDec(txtProduktVAT.Text) / "100")).ToString("F2")
                    OdkladkaBrutto = (CDec(Odkladka) + CDec(OdkladkaVat)).ToString("F2")
                    txtProduktBrutto.Text = ""
                Else
                    txtProduktNetto.Text = (CDec(txtProduktBrutto.Text) * ("100" / (CDec(txtProduktVAT.Text) + "100")) * (100 - CDec(txtProduktUpust.Text)) / 100).ToString("F2")
                    Odkladka = (CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)).ToString("F2")
                    OdkladkaVat = ((CDec(txtProduktNetto.Text) * CDec(txtProduktIlosc.Text)) * (CDec(txtProduktVAT.Text) / "100")).ToString("F2")
                    OdkladkaBrutto = (CDec(Odkladka) + CDec(OdkladkaVat)).ToString("F2")
                    txtProduktBrutto.Text = ""
                End If


            End If


            Dim i As Integer

            ' ---- wypełnienie tabeli ----

            If KodFaktury = "x" Then
                ' When KodFaktury is x, a new row is appended with these columns in order:
                ' ordinal, name, unit, quantity, discounted net unit price, line net, VAT rate,
                ' VAT amount, line gross and product code. Any other value overwrites the grid's
                ' current row and keeps its ordinal.
                TabelaFaktury.Rows.Add(IleProduktow, txtProduktNazwa.Text, txtProduktJm.Text, txtProduktIlosc.Text, txtProduktNetto.Text, Odkladka, txtProduktVAT.Text, OdkladkaVat, OdkladkaBrutto, txtKodProduktu.Text)
            Else
                TabelaFaktury.CurrentRow.Cells("Nazwa2").Value = txtProduktNazwa.Text
                TabelaFaktury.CurrentRow.Cells("Jm2").Value = txtProduktJm.Text
                TabelaFaktury.CurrentRow.Cells("Ilosc2").Value = txtProduktIlosc.Text
                TabelaFaktury.CurrentRow.Cells("Cena2").Value = txtProduktNetto.Text
                TabelaFaktury.CurrentRow.Cells("Netto2").Value = Odkladka
                TabelaFaktury.CurrentRow.Cells("VATs2").Value = txtProduktVAT.Text
                TabelaFaktury.CurrentRow.Cells("VAT2").Value = OdkladkaVat
                TabelaFaktury.CurrentRow.Cells("Brutto2").Value = OdkladkaBrutto
                TabelaFaktury.CurrentRow.Cells("KodProduktu2").Value = txtKodProduktu.Text

                ' From here on, selected rows in the grid are drawn black on white.
                TabelaFaktury.RowsDefaultCellStyle.SelectionBackColor = Color.White
                TabelaFaktury.RowsDefaultCellStyle.SelectionForeColor = Color.Black

            End If

            ' <---- wypełnienie tabeli ----


            ' --- chowanie produktu ------------
            TabelaProdukty.Visible = False

            ' The product list is hidden and the invoice grid is shown again.
            TabelaFaktury.Visible = True

            ' ----> odblokowanie menu -----
            KodFaktury = "x"
            ' KodFaktury is back at x, so the next product is appended. The product inputs are
            ' cleared and the discount is reset to 0.
            txtKodProduktu.Text = ""
            txtProduktNazwa.Text = ""
            txtProduktJm.Text = ""
            txtProduktIlosc.Text = ""
            txtProduktNetto.Text = ""
            txtProduktUpust.Text = "0"
            txtProduktVAT.Text = ""
            txtProduktBrutto.Text = ""
            txtProduktZapas.Text = ""

            '--- liczenie netto vat i brutto -------
            Dim brutto1 As Double
            ' Invoice totals are rebuilt from every grid row, so an overwritten row replaces its
            ' old amounts instead of adding to them. The sums are of already rounded line values,
            ' and the save button is enabled afterwards.
            brutto1 = 0
            Dim brutto2 As Double
            brutto2 = 0
            Dim brutto3 As Double
            brutto3 = 0

            For i = 0 To TabelaFaktury.Rows.Count - 1
                brutto1 = brutto1 + CDbl(TabelaFaktury.Rows(i).Cells("Netto2").Value)
                brutto2 = brutto2 + CDbl(TabelaFaktury.Rows(i).Cells("VAT2").Value)
                brutto3 = brutto3 + CDbl(TabelaFaktury.Rows(i).Cells("Brutto2").Value)

            Next


            txtFakturaNetto.Text = brutto1.ToString("F2")
            txtFakturaVAT.Text = brutto2.ToString("F2")
            txtFakturaBrutto.Text = brutto3.ToString("F2")

            '--- liczenie netto vat i brutto -------


            '------ włączanie klawisza zapisz ------
            Klawisz_Zapisz.Enabled = True
            '------ włączanie klawisza zapisz ------

        Else
            MsgBox("proszę wpisać ilość", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If ' <---- sprawdzenie czy jest wpisana ilość


    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the invoice. It computes the payment due date, writes one faktury record per grid row
    ''' plus a summary record, then prints and resets the form for the next invoice.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' A failing field write is skipped and the remaining rows still run. An invalid invoice
        ' date or a connection that does not open stops before anything is saved or printed.
        On Error Resume Next
        Dim SprzedajacyVAT As String
        SprzedajacyVAT = ""
        ' The NIP is reduced to digits before it is stored, e.g. 12-34 becomes 1234.
        txtKlientNIP.Text = Przekszatalcanie_w_liczbe(txtKlientNIP.Text)


        Dim TerminPlatnosciFaktury As DateTime
        If Not IsDate(txtDataFaktury.Text) Then
            MsgBox("proszę wpisać poprawną datę faktury", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The due date starts at the invoice date. For cash, the payment days are forced to 0 and
        ' the date stays; otherwise txtDniZaplaty days are added, so 14 gives the date two weeks
        ' later. If the day count fails CDbl, the statement is skipped and the invoice date
        ' remains the due date.
        TerminPlatnosciFaktury = txtDataFaktury.Text

        If cboSposobZaplaty.Text = "gotówka" Then
            txtDniZaplaty.Text = "0"
        Else
            TerminPlatnosciFaktury = CStr(DateAdd(DateInterval.Day, CDbl(txtDniZaplaty.Text), TerminPlatnosciFaktury))

        End If


        '-----------zapis tabeli sprzedajacy
        ' -----------  polaczenie z baza -------

        Dim connFaktury As ADODB.Connection

        ' --- polaczenie z baza danych nr 1 -------
        connFaktury = New ADODB.Connection
        connFaktury = New ADODB.Connection
        connFaktury.Open(string_bazy)
        Dim WartoscFaktury As Integer
        WartoscFaktury = connFaktury.State

        ' Nothing is written or printed unless the connection reports that it is open.
        If WartoscFaktury = ADODB.ObjectStateEnum.adStateOpen = True Then


            Dim SqlFakturySprzedajacy As String
            Dim rscmFakturySprzedajacy As ADODB.Recordset
            SqlFakturySprzedajacy = "SELECT * FROM faktinfo ORDER BY Lp"
            rscmFakturySprzedajacy = New Recordset
            rscmFakturySprzedajacy.ActiveConnection = connFaktury
            rscmFakturySprzedajacy.Open(SqlFakturySprzedajacy, connFaktury, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' faktinfo supplies the issuer. With no record, AddNew leaves a blank new record, so
            ' the issuer read later is empty; otherwise the first record by Lp is used.
            If rscmFakturySprzedajacy.RecordCount = "0" Then

                rscmFakturySprzedajacy.AddNew()
            Else
                rscmFakturySprzedajacy.MoveFirst() ' przenosi sie na pierwszy rekord
            End If

            Dim SqlFakturyZapis As String
            Dim rscmFakluryZapis As ADODB.Recordset
            Dim i As Integer
            SqlFakturyZapis = "SELECT * FROM faktury ORDER BY Lp"
            rscmFakluryZapis = New Recordset
            rscmFakluryZapis.ActiveConnection = connFaktury
            rscmFakluryZapis.Open(SqlFakturyZapis, connFaktury, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' Each grid row becomes one faktury record that shares the invoice number, date, NIP
            ' and client code, which tie the rows of one invoice together. Payment and client
            ' address fields are written only on the first row.
            For i = 0 To TabelaFaktury.Rows.Count - 1

                rscmFakluryZapis.AddNew()


                If i < 1 Then
                    rscmFakluryZapis.Fields("Platnosc").Value = cboSposobZaplaty.Text
                    rscmFakluryZapis.Fields("PlatnoscDni").Value = txtDniZaplaty.Text
                    rscmFakluryZapis.Fields("PlatnoscTermin").Value = TerminPlatnosciFaktury
                    rscmFakluryZapis.Fields("Klient").Value = txtKlientNazwa.Text
                    rscmFakluryZapis.Fields("Kod").Value = txtKlientKodPocztowy.Text
                    rscmFakluryZapis.Fields("Miasto").Value = txtKlientMiasto.Text
                    rscmFakluryZapis.Fields("Adres").Value = txtKlientAdres.Text
                End If


                rscmFakluryZapis.Fields("Numer").Value = txtNumerFaktury.Text
                rscmFakluryZapis.Fields("Data").Value = txtDataFaktury.Text
                rscmFakluryZapis.Fields("NIP").Value = txtKlientNIP.Text
                rscmFakluryZapis.Fields("KodKlienta").Value = txtKodKlienta.Text
                rscmFakluryZapis.Fields("KodProduktu").Value = TabelaFaktury.Rows.Item(i).Cells("KodProduktu2").Value
                rscmFakluryZapis.Fields("Produkt").Value = TabelaFaktury.Rows.Item(i).Cells("Nazwa2").Value
                rscmFakluryZapis.Fields("Jm").Value = TabelaFaktury.Rows.Item(i).Cells("Jm2").Value
                rscmFakluryZapis.Fields("Ilosc").Value = TabelaFaktury.Rows.Item(i).Cells("Ilosc2").Value
                rscmFakluryZapis.Fields("Cena").Value = TabelaFaktury.Rows.Item(i).Cells("Cena2").Value
                rscmFakluryZapis.Fields("Netto").Value = TabelaFaktury.Rows.Item(i).Cells("Netto2").Value
                rscmFakluryZapis.Fields("VAT").Value = TabelaFaktury.Rows.Item(i).Cells("VATs2").Value
                ' The VAT rate of the last row is kept for the summary record.
                SprzedajacyVAT = TabelaFaktury.Rows.Item(i).Cells("VATs2").Value
                rscmFakluryZapis.Fields("VATkwota").Value = TabelaFaktury.Rows.Item(i).Cells("VAT2").Value
                rscmFakluryZapis.Fields("Brutto").Value = TabelaFaktury.Rows.Item(i).Cells("Brutto2").Value


                rscmFakluryZapis.Update()

            Next

            ' The closing summary record has product code xxx and product Razem, the invoice
            ' totals from the total boxes, and full payment and client data. For cash, the gross
            ' total is also entered as Wplata.
            rscmFakluryZapis.AddNew()

            rscmFakluryZapis.Fields("Platnosc").Value = cboSposobZaplaty.Text
            If cboSposobZaplaty.Text = "gotówka" Then
                rscmFakluryZapis.Fields("Wplata").Value = txtFakturaBrutto.Text
            End If
            rscmFakluryZapis.Fields("PlatnoscDni").Value = txtDniZaplaty.Text
            rscmFakluryZapis.Fields("PlatnoscTermin").Value = TerminPlatnosciFaktury
            rscmFakluryZapis.Fields("Klient").Value = txtKlientNazwa.Text
            rscmFakluryZapis.Fields("Kod").Value = txtKlientKodPocztowy.Text
            rscmFakluryZapis.Fields("Miasto").Value = txtKlientMiasto.Text
            rscmFakluryZapis.Fields("Adres").Value = txtKlientAdres.Text


            rscmFakluryZapis.Fields("Numer").Value = txtNumerFaktury.Text
            rscmFakluryZapis.Fields("Data").Value = txtDataFaktury.Text
            rscmFakluryZapis.Fields("NIP").Value = txtKlientNIP.Text
            rscmFakluryZapis.Fields("KodKlienta").Value = txtKodKlienta.Text
            rscmFakluryZapis.Fields("KodProduktu").Value = "xxx"
            rscmFakluryZapis.Fields("Produkt").Value = "Razem"
            rscmFakluryZapis.Fields("Netto").Value = txtFakturaNetto.Text
            rscmFakluryZapis.Fields("VAT").Value = SprzedajacyVAT
            rscmFakluryZapis.Fields("VATkwota").Value = txtFakturaVAT.Text
            rscmFakluryZapis.Fields("Brutto").Value = txtFakturaBrutto.Text

            Dim poleVAT As String
            ' The issuer from faktinfo is copied to the summary record only when it is non-empty.
            poleVAT = rscmFakturySprzedajacy.Fields("WystawcaSpr").Value
            If Len(poleVAT) > 0 Then
                rscmFakluryZapis.Fields("Wystawiajacy").Value = rscmFakturySprzedajacy.Fields("WystawcaSpr").Value
            End If

            rscmFakluryZapis.Update()

            rscmFakluryZapis.Close()
        Else
            ' A failed connection leaves the form and grid as they are, so the user can try again.
            MsgBox("nie można połączyć z bazą danych", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        connFaktury.Close()

        ' <---------- polaczenie z baza

        DrukowanieFaktury()

        ' The form is cleared only after DrukowanieFaktury returns. All three grids are emptied
        ' and hidden, payment days default to 14, and both combo boxes go back to their first
        ' entry.
        txtKodKlienta.Text = ""
        txtKlientNazwa.Text = ""
        txtKlientKodPocztowy.Text = ""
        txtKlientMiasto.Text = ""
        txtKlientAdres.Text = ""
        txtKlientNIP.Text = ""
        txtKlientUwagi.Text = ""
        txtKlientSzukaj.Text = ""

        txtKodProduktu.Text = ""
        txtProduktBrutto.Text = ""
        txtProduktIlosc.Text = ""
        txtProduktJm.Text = ""
        txtProduktNazwa.Text = ""
        txtProduktNetto.Text = ""
        txtProduktUpust.Text = "0"
        txtProduktVAT.Text = ""
        txtProduktZapas.Text = ""
        txtProduktSzukaj.Text = ""

        txtFakturaNetto.Text = ""
        txtFakturaVAT.Text = ""
        txtFakturaBrutto.Text = ""

        TabelaKlienci.Rows.Clear() ' usuwa wszystkie pozycje
        TabelaKlienci.Visible = False


        TabelaProdukty.Rows.Clear() ' usuwa wszystkie pozycje
        TabelaProdukty.Visible = False

        TabelaFaktury.Rows.Clear() ' usuwa wszystkie pozycje
        TabelaFaktury.Visible = False

        txtNumerFaktury.Text = ""
        txtDataFaktury.Text = ""
        txtDniZaplaty.Text = "14"
        cboSposobZaplaty.SelectedIndex = "0"
        cboFunkcje.SelectedIndex = "0"
        ' The save button stays disabled until the next product line is added, which enables it
        ' again.
        Klawisz_FakturaVAT.Enabled = True
        Klawisz_Zapisz.Enabled = False
        cboFunkcje.Enabled = True


        frmProdukt.Visible = False
        frmKlient.Visible = False


    End Sub


    ''' <summary>
    ''' Returns the argument with every character other than 0 through 9 removed, keeping their
    ''' order, e.g. PL 12-34 gives 1234. An empty or digit-free input gives an empty string.
    ''' </summary>
    Function Przekszatalcanie_w_liczbe(ByVal Znak)
        On Error Resume Next
        Dim CyfraL As String
        Dim Cyfra As String
        Dim Dlugosc As Integer
        Dim i As Integer

        CyfraL = ""
        Dlugosc = 0
        Cyfra = ""
        Dlugosc = Len(Znak)

        For i = 1 To Dlugosc


            ' Mid is 1-based, so i runs from 1 to the length and each step takes exactly one
            ' character.
            Cyfra = Mid(Znak, i, 1)
            If Cyfra = "0" Or Cyfra = "1" Or Cyfra = "2" Or Cyfra = "3" Or Cyfra = "4" Or _
            Cyfra = "5" Or Cyfra = "6" Or Cyfra = "7" Or Cyfra = "8" Or Cyfra = "9" Then
                CyfraL = CyfraL & Cyfra
            End If
        Next
        Return CyfraL

    End Function


End Class 'wystawianie faktur
End Namespace
