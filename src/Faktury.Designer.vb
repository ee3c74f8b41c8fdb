Namespace Hotel
Partial Class Faktury
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.txtKodProduktu = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TabelaKlienci = New System.Windows.Forms.DataGridView
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NIP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Kod = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Miasto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Adres = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Uwagi = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.txtFakturaBrutto = New System.Windows.Forms.TextBox
        Me.txtFakturaVAT = New System.Windows.Forms.TextBox
        Me.txtFakturaNetto = New System.Windows.Forms.TextBox
        Me.Klawisz_Produkt_Zapisz = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtProduktJm = New System.Windows.Forms.TextBox
        Me.Lp2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaFaktury = New System.Windows.Forms.DataGridView
        Me.Nazwa2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Jm2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ilosc2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Cena2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Netto2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VATs2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VAT2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Brutto2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KodProduktu2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Stan1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Brutto1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwa1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label13 = New System.Windows.Forms.Label
        Me.Lp1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Jm1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KlawiszPokazFaktury = New System.Windows.Forms.Button
        Me.TabelaProdukty = New System.Windows.Forms.DataGridView
        Me.Netto1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VAT1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaWykazFaktur = New System.Windows.Forms.DataGridView
        Me.txtProduktZapas = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtProduktBrutto = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtProduktVAT = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.frmSprzedawca = New System.Windows.Forms.GroupBox
        Me.KlawiszSprzedawcaZapisz = New System.Windows.Forms.Button
        Me.KlawiszSprzedawcaAnuluj = New System.Windows.Forms.Button
        Me.txtWystawiajacySprzedawcy = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtNumerKontaSprzedawcy = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtNazwaBankuSprzedawcy = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtNIPSprzedawcy = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtKodMiastoSprzedawcy = New System.Windows.Forms.TextBox
        Me.txtAdresSprzedawcy = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtNazwaSprzedawcy2 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtNazwaSprzedawcy1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtNazwaDokumentu = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.PrintDocumentFaktura = New System.Drawing.Printing.PrintDocument
        Me.PrintDialogFaktura = New System.Windows.Forms.PrintDialog
        Me.Button6 = New System.Windows.Forms.Button
        Me.frmFaktury = New System.Windows.Forms.GroupBox
        Me.frmProforma = New System.Windows.Forms.GroupBox
        Me.txtKodKlienta = New System.Windows.Forms.TextBox
        Me.Klawisz_Klient_Zapisz = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtKlientUwagi = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKlientAdres = New System.Windows.Forms.TextBox
        Me.txtKlientMiasto = New System.Windows.Forms.TextBox
        Me.frmKorektaVAT = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtKlientKodPocztowy = New System.Windows.Forms.TextBox
        Me.txtKlientNIP = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtKlientNazwa = New System.Windows.Forms.TextBox
        Me.txtDniZaplaty = New System.Windows.Forms.TextBox
        Me.cboSposobZaplaty = New System.Windows.Forms.ComboBox
        Me.txtDataFaktury = New System.Windows.Forms.TextBox
        Me.frmKlient = New System.Windows.Forms.GroupBox
        Me.txtKlientSzukaj = New System.Windows.Forms.TextBox
        Me.Klawisz_Klient_Szukaj = New System.Windows.Forms.Button
        Me.txtNumerFaktury = New System.Windows.Forms.TextBox
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.frmNumerFaktury = New System.Windows.Forms.GroupBox
        Me.txtProduktNetto = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtProduktUpust = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtProduktIlosc = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtProduktNazwa = New System.Windows.Forms.TextBox
        Me.txtProduktSzukaj = New System.Windows.Forms.TextBox
        Me.frmProdukt = New System.Windows.Forms.GroupBox
        Me.Klawisz_Produkt_Szukaj = New System.Windows.Forms.Button
        Me.cboFunkcje = New System.Windows.Forms.ComboBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Klawisz_FakturaVAT = New System.Windows.Forms.Button
        CType(Me.TabelaKlienci, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaFaktury, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaProdukty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaWykazFaktur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSprzedawca.SuspendLayout()
        Me.frmFaktury.SuspendLayout()
        Me.frmKlient.SuspendLayout()
        Me.frmNumerFaktury.SuspendLayout()
        Me.frmProdukt.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtKodProduktu
        '
        Me.txtKodProduktu.Enabled = False
        Me.txtKodProduktu.Location = New System.Drawing.Point(960, 9)
        Me.txtKodProduktu.MaxLength = 10
        Me.txtKodProduktu.Name = "txtKodProduktu"
        Me.txtKodProduktu.Size = New System.Drawing.Size(53, 20)
        Me.txtKodProduktu.TabIndex = 209
        Me.txtKodProduktu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label16.Location = New System.Drawing.Point(820, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 13)
        Me.Label16.TabIndex = 208
        Me.Label16.Text = "brutto"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(623, 61)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 207
        Me.Label15.Text = "VAT"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(313, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 13)
        Me.Label14.TabIndex = 206
        Me.Label14.Text = "Kwota faktury netto"
        '
        'TabelaKlienci
        '
        Me.TabelaKlienci.AllowUserToAddRows = False
        Me.TabelaKlienci.AllowUserToDeleteRows = False
        Me.TabelaKlienci.AllowUserToResizeColumns = False
        Me.TabelaKlienci.AllowUserToResizeRows = False
        Me.TabelaKlienci.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaKlienci.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaKlienci.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaKlienci.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaKlienci.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.NIP, Me.Nazwa, Me.Kod, Me.Miasto, Me.Adres, Me.Uwagi})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaKlienci.DefaultCellStyle = DataGridViewCellStyle8
        Me.TabelaKlienci.Location = New System.Drawing.Point(2, 307)
        Me.TabelaKlienci.MultiSelect = False
        Me.TabelaKlienci.Name = "TabelaKlienci"
        Me.TabelaKlienci.ReadOnly = True
        Me.TabelaKlienci.RowHeadersVisible = False
        Me.TabelaKlienci.RowTemplate.Height = 18
        Me.TabelaKlienci.RowTemplate.ReadOnly = True
        Me.TabelaKlienci.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaKlienci.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaKlienci.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaKlienci.ShowCellErrors = False
        Me.TabelaKlienci.ShowCellToolTips = False
        Me.TabelaKlienci.ShowEditingIcon = False
        Me.TabelaKlienci.ShowRowErrors = False
        Me.TabelaKlienci.Size = New System.Drawing.Size(1017, 45)
        Me.TabelaKlienci.TabIndex = 217
        Me.TabelaKlienci.Visible = False
        '
        'Lp
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle9
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Lp.Width = 40
        '
        'NIP
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NIP.DefaultCellStyle = DataGridViewCellStyle10
        Me.NIP.HeaderText = "NIP"
        Me.NIP.Name = "NIP"
        Me.NIP.ReadOnly = True
        '
        'Nazwa
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle11
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Width = 400
        '
        'Kod
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Kod.DefaultCellStyle = DataGridViewCellStyle12
        Me.Kod.HeaderText = "Kod"
        Me.Kod.Name = "Kod"
        Me.Kod.ReadOnly = True
        Me.Kod.Width = 60
        '
        'Miasto
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Miasto.DefaultCellStyle = DataGridViewCellStyle13
        Me.Miasto.HeaderText = "Miasto"
        Me.Miasto.Name = "Miasto"
        Me.Miasto.ReadOnly = True
        Me.Miasto.Width = 180
        '
        'Adres
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Adres.DefaultCellStyle = DataGridViewCellStyle14
        Me.Adres.HeaderText = "Adres"
        Me.Adres.Name = "Adres"
        Me.Adres.ReadOnly = True
        Me.Adres.Width = 300
        '
        'Uwagi
        '
        Me.Uwagi.HeaderText = "Uwagi"
        Me.Uwagi.Name = "Uwagi"
        Me.Uwagi.ReadOnly = True
        '
        'txtFakturaBrutto
        '
        Me.txtFakturaBrutto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32))
        Me.txtFakturaBrutto.Location = New System.Drawing.Point(863, 55)
        Me.txtFakturaBrutto.MaxLength = 20
        Me.txtFakturaBrutto.Name = "txtFakturaBrutto"
        Me.txtFakturaBrutto.ReadOnly = True
        Me.txtFakturaBrutto.Size = New System.Drawing.Size(150, 20)
        Me.txtFakturaBrutto.TabIndex = 205
        Me.txtFakturaBrutto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFakturaVAT
        '
        Me.txtFakturaVAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32))
        Me.txtFakturaVAT.Location = New System.Drawing.Point(655, 55)
        Me.txtFakturaVAT.MaxLength = 20
        Me.txtFakturaVAT.Name = "txtFakturaVAT"
        Me.txtFakturaVAT.ReadOnly = True
        Me.txtFakturaVAT.Size = New System.Drawing.Size(150, 20)
        Me.txtFakturaVAT.TabIndex = 204
        Me.txtFakturaVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFakturaNetto
        '
        Me.txtFakturaNetto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32))
        Me.txtFakturaNetto.Location = New System.Drawing.Point(435, 55)
        Me.txtFakturaNetto.MaxLength = 20
        Me.txtFakturaNetto.Name = "txtFakturaNetto"
        Me.txtFakturaNetto.ReadOnly = True
        Me.txtFakturaNetto.Size = New System.Drawing.Size(150, 20)
        Me.txtFakturaNetto.TabIndex = 203
        Me.txtFakturaNetto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Produkt_Zapisz
        '
        Me.Klawisz_Produkt_Zapisz.Location = New System.Drawing.Point(95, 33)
        Me.Klawisz_Produkt_Zapisz.Name = "Klawisz_Produkt_Zapisz"
        Me.Klawisz_Produkt_Zapisz.Size = New System.Drawing.Size(85, 23)
        Me.Klawisz_Produkt_Zapisz.TabIndex = 202
        Me.Klawisz_Produkt_Zapisz.Text = "OK"
        Me.Klawisz_Produkt_Zapisz.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(327, 34)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 13)
        Me.Label18.TabIndex = 201
        Me.Label18.Text = "jm"
        '
        'txtProduktJm
        '
        Me.txtProduktJm.Location = New System.Drawing.Point(352, 31)
        Me.txtProduktJm.MaxLength = 6
        Me.txtProduktJm.Name = "txtProduktJm"
        Me.txtProduktJm.Size = New System.Drawing.Size(33, 20)
        Me.txtProduktJm.TabIndex = 200
        Me.txtProduktJm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lp2
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp2.DefaultCellStyle = DataGridViewCellStyle28
        Me.Lp2.HeaderText = "Lp"
        Me.Lp2.Name = "Lp2"
        Me.Lp2.ReadOnly = True
        Me.Lp2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Lp2.Width = 40
        '
        'TabelaFaktury
        '
        Me.TabelaFaktury.AllowUserToAddRows = False
        Me.TabelaFaktury.AllowUserToDeleteRows = False
        Me.TabelaFaktury.AllowUserToResizeColumns = False
        Me.TabelaFaktury.AllowUserToResizeRows = False
        Me.TabelaFaktury.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaFaktury.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaFaktury.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.TabelaFaktury.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaFaktury.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp2, Me.Nazwa2, Me.Jm2, Me.Ilosc2, Me.Cena2, Me.Netto2, Me.VATs2, Me.VAT2, Me.Brutto2, Me.KodProduktu2})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaFaktury.DefaultCellStyle = DataGridViewCellStyle3
        Me.TabelaFaktury.Location = New System.Drawing.Point(2, 203)
        Me.TabelaFaktury.MultiSelect = False
        Me.TabelaFaktury.Name = "TabelaFaktury"
        Me.TabelaFaktury.ReadOnly = True
        Me.TabelaFaktury.RowHeadersVisible = False
        Me.TabelaFaktury.RowTemplate.Height = 18
        Me.TabelaFaktury.RowTemplate.ReadOnly = True
        Me.TabelaFaktury.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaFaktury.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaFaktury.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaFaktury.ShowCellErrors = False
        Me.TabelaFaktury.ShowCellToolTips = False
        Me.TabelaFaktury.ShowEditingIcon = False
        Me.TabelaFaktury.ShowRowErrors = False
        Me.TabelaFaktury.Size = New System.Drawing.Size(1017, 47)
        Me.TabelaFaktury.TabIndex = 224
        Me.TabelaFaktury.Visible = False
        '
        'Nazwa2
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Nazwa2.DefaultCellStyle = DataGridViewCellStyle17
        Me.Nazwa2.HeaderText = "Nazwa"
        Me.Nazwa2.Name = "Nazwa2"
        Me.Nazwa2.ReadOnly = True
        Me.Nazwa2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa2.Width = 400
        '
        'Jm2
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Jm2.DefaultCellStyle = DataGridViewCellStyle18
        Me.Jm2.HeaderText = "Jm"
        Me.Jm2.Name = "Jm2"
        Me.Jm2.ReadOnly = True
        Me.Jm2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Jm2.Width = 50
        '
        'Ilosc2
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ilosc2.DefaultCellStyle = DataGridViewCellStyle19
        Me.Ilosc2.HeaderText = "Ilość"
        Me.Ilosc2.Name = "Ilosc2"
        Me.Ilosc2.ReadOnly = True
        Me.Ilosc2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Ilosc2.Width = 80
        '
        'Cena2
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Cena2.DefaultCellStyle = DataGridViewCellStyle20
        Me.Cena2.HeaderText = "Cena"
        Me.Cena2.Name = "Cena2"
        Me.Cena2.ReadOnly = True
        Me.Cena2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Cena2.Width = 90
        '
        'Netto2
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Netto2.DefaultCellStyle = DataGridViewCellStyle21
        Me.Netto2.HeaderText = "Netto"
        Me.Netto2.Name = "Netto2"
        Me.Netto2.ReadOnly = True
        Me.Netto2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'VATs2
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VATs2.DefaultCellStyle = DataGridViewCellStyle22
        Me.VATs2.HeaderText = "VAT%"
        Me.VATs2.Name = "VATs2"
        Me.VATs2.ReadOnly = True
        Me.VATs2.Width = 40
        '
        'VAT2
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VAT2.DefaultCellStyle = DataGridViewCellStyle23
        Me.VAT2.HeaderText = "VAT"
        Me.VAT2.Name = "VAT2"
        Me.VAT2.ReadOnly = True
        Me.VAT2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Brutto2
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Brutto2.DefaultCellStyle = DataGridViewCellStyle24
        Me.Brutto2.HeaderText = "Brutto"
        Me.Brutto2.Name = "Brutto2"
        Me.Brutto2.ReadOnly = True
        Me.Brutto2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'KodProduktu2
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.KodProduktu2.DefaultCellStyle = DataGridViewCellStyle25
        Me.KodProduktu2.HeaderText = "KodProduktu"
        Me.KodProduktu2.Name = "KodProduktu2"
        Me.KodProduktu2.ReadOnly = True
        Me.KodProduktu2.Width = 200
        '
        'Stan1
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Stan1.DefaultCellStyle = DataGridViewCellStyle26
        Me.Stan1.HeaderText = "Stan"
        Me.Stan1.Name = "Stan1"
        Me.Stan1.ReadOnly = True
        Me.Stan1.Width = 150
        '
        'Brutto1
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Brutto1.DefaultCellStyle = DataGridViewCellStyle27
        Me.Brutto1.HeaderText = "Brutto"
        Me.Brutto1.Name = "Brutto1"
        Me.Brutto1.ReadOnly = True
        Me.Brutto1.Width = 150
        '
        'Nazwa1
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Nazwa1.DefaultCellStyle = DataGridViewCellStyle4
        Me.Nazwa1.HeaderText = "Nazwa"
        Me.Nazwa1.Name = "Nazwa1"
        Me.Nazwa1.ReadOnly = True
        Me.Nazwa1.Width = 400
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(898, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 198
        Me.Label13.Text = "Stan"
        '
        'Lp1
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp1.DefaultCellStyle = DataGridViewCellStyle5
        Me.Lp1.HeaderText = "Lp"
        Me.Lp1.Name = "Lp1"
        Me.Lp1.ReadOnly = True
        Me.Lp1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Lp1.Width = 40
        '
        'Jm1
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Jm1.DefaultCellStyle = DataGridViewCellStyle6
        Me.Jm1.HeaderText = "Jm"
        Me.Jm1.Name = "Jm1"
        Me.Jm1.ReadOnly = True
        '
        'KlawiszPokazFaktury
        '
        Me.KlawiszPokazFaktury.Location = New System.Drawing.Point(6, 19)
        Me.KlawiszPokazFaktury.Name = "KlawiszPokazFaktury"
        Me.KlawiszPokazFaktury.Size = New System.Drawing.Size(85, 23)
        Me.KlawiszPokazFaktury.TabIndex = 192
        Me.KlawiszPokazFaktury.Text = "Pokaż"
        Me.KlawiszPokazFaktury.UseVisualStyleBackColor = True
        '
        'TabelaProdukty
        '
        Me.TabelaProdukty.AllowUserToAddRows = False
        Me.TabelaProdukty.AllowUserToDeleteRows = False
        Me.TabelaProdukty.AllowUserToResizeColumns = False
        Me.TabelaProdukty.AllowUserToResizeRows = False
        Me.TabelaProdukty.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaProdukty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaProdukty.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.TabelaProdukty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaProdukty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp1, Me.Nazwa1, Me.Jm1, Me.Netto1, Me.VAT1, Me.Brutto1, Me.Stan1})
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaProdukty.DefaultCellStyle = DataGridViewCellStyle33
        Me.TabelaProdukty.Location = New System.Drawing.Point(2, 256)
        Me.TabelaProdukty.MultiSelect = False
        Me.TabelaProdukty.Name = "TabelaProdukty"
        Me.TabelaProdukty.ReadOnly = True
        Me.TabelaProdukty.RowHeadersVisible = False
        Me.TabelaProdukty.RowTemplate.Height = 18
        Me.TabelaProdukty.RowTemplate.ReadOnly = True
        Me.TabelaProdukty.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaProdukty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaProdukty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaProdukty.ShowCellErrors = False
        Me.TabelaProdukty.ShowCellToolTips = False
        Me.TabelaProdukty.ShowEditingIcon = False
        Me.TabelaProdukty.ShowRowErrors = False
        Me.TabelaProdukty.Size = New System.Drawing.Size(1017, 45)
        Me.TabelaProdukty.TabIndex = 222
        Me.TabelaProdukty.Visible = False
        '
        'Netto1
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Netto1.DefaultCellStyle = DataGridViewCellStyle7
        Me.Netto1.HeaderText = "Netto"
        Me.Netto1.Name = "Netto1"
        Me.Netto1.ReadOnly = True
        Me.Netto1.Width = 150
        '
        'VAT1
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VAT1.DefaultCellStyle = DataGridViewCellStyle34
        Me.VAT1.HeaderText = "VAT"
        Me.VAT1.Name = "VAT1"
        Me.VAT1.ReadOnly = True
        Me.VAT1.Width = 150
        '
        'TabelaWykazFaktur
        '
        Me.TabelaWykazFaktur.AllowUserToAddRows = False
        Me.TabelaWykazFaktur.AllowUserToDeleteRows = False
        Me.TabelaWykazFaktur.AllowUserToResizeColumns = False
        Me.TabelaWykazFaktur.AllowUserToResizeRows = False
        Me.TabelaWykazFaktur.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaWykazFaktur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaWykazFaktur.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.TabelaWykazFaktur.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaWykazFaktur.DefaultCellStyle = DataGridViewCellStyle36
        Me.TabelaWykazFaktur.Location = New System.Drawing.Point(5, 51)
        Me.TabelaWykazFaktur.MultiSelect = False
        Me.TabelaWykazFaktur.Name = "TabelaWykazFaktur"
        Me.TabelaWykazFaktur.ReadOnly = True
        Me.TabelaWykazFaktur.RowHeadersVisible = False
        Me.TabelaWykazFaktur.RowTemplate.Height = 18
        Me.TabelaWykazFaktur.RowTemplate.ReadOnly = True
        Me.TabelaWykazFaktur.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaWykazFaktur.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaWykazFaktur.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaWykazFaktur.ShowCellErrors = False
        Me.TabelaWykazFaktur.ShowCellToolTips = False
        Me.TabelaWykazFaktur.ShowEditingIcon = False
        Me.TabelaWykazFaktur.ShowRowErrors = False
        Me.TabelaWykazFaktur.Size = New System.Drawing.Size(1009, 47)
        Me.TabelaWykazFaktur.TabIndex = 190
        Me.TabelaWykazFaktur.Visible = False
        '
        'txtProduktZapas
        '
        Me.txtProduktZapas.Location = New System.Drawing.Point(930, 31)
        Me.txtProduktZapas.MaxLength = 10
        Me.txtProduktZapas.Name = "txtProduktZapas"
        Me.txtProduktZapas.Size = New System.Drawing.Size(83, 20)
        Me.txtProduktZapas.TabIndex = 197
        Me.txtProduktZapas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(756, 34)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 196
        Me.Label12.Text = "Brutto"
        '
        'txtProduktBrutto
        '
        Me.txtProduktBrutto.Location = New System.Drawing.Point(793, 31)
        Me.txtProduktBrutto.MaxLength = 10
        Me.txtProduktBrutto.Name = "txtProduktBrutto"
        Me.txtProduktBrutto.Size = New System.Drawing.Size(103, 20)
        Me.txtProduktBrutto.TabIndex = 195
        Me.txtProduktBrutto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(645, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 194
        Me.Label11.Text = "VAT %"
        '
        'txtProduktVAT
        '
        Me.txtProduktVAT.Location = New System.Drawing.Point(686, 31)
        Me.txtProduktVAT.MaxLength = 2
        Me.txtProduktVAT.Name = "txtProduktVAT"
        Me.txtProduktVAT.Size = New System.Drawing.Size(65, 20)
        Me.txtProduktVAT.TabIndex = 193
        Me.txtProduktVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(502, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 192
        Me.Label10.Text = "Netto"
        '
        'frmSprzedawca
        '
        Me.frmSprzedawca.Controls.Add(Me.KlawiszSprzedawcaZapisz)
        Me.frmSprzedawca.Controls.Add(Me.KlawiszSprzedawcaAnuluj)
        Me.frmSprzedawca.Controls.Add(Me.txtWystawiajacySprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.Label27)
        Me.frmSprzedawca.Controls.Add(Me.txtNumerKontaSprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.Label26)
        Me.frmSprzedawca.Controls.Add(Me.txtNazwaBankuSprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.Label25)
        Me.frmSprzedawca.Controls.Add(Me.txtNIPSprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.Label24)
        Me.frmSprzedawca.Controls.Add(Me.Label23)
        Me.frmSprzedawca.Controls.Add(Me.txtKodMiastoSprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.txtAdresSprzedawcy)
        Me.frmSprzedawca.Controls.Add(Me.Label22)
        Me.frmSprzedawca.Controls.Add(Me.txtNazwaSprzedawcy2)
        Me.frmSprzedawca.Controls.Add(Me.Label21)
        Me.frmSprzedawca.Controls.Add(Me.Label20)
        Me.frmSprzedawca.Controls.Add(Me.txtNazwaSprzedawcy1)
        Me.frmSprzedawca.Controls.Add(Me.Label19)
        Me.frmSprzedawca.Controls.Add(Me.txtNazwaDokumentu)
        Me.frmSprzedawca.Location = New System.Drawing.Point(4, 490)
        Me.frmSprzedawca.Name = "frmSprzedawca"
        Me.frmSprzedawca.Size = New System.Drawing.Size(1017, 36)
        Me.frmSprzedawca.TabIndex = 223
        Me.frmSprzedawca.TabStop = False
        Me.frmSprzedawca.Text = "Dane sprzedawcy"
        Me.frmSprzedawca.Visible = False
        '
        'KlawiszSprzedawcaZapisz
        '
        Me.KlawiszSprzedawcaZapisz.Location = New System.Drawing.Point(570, 273)
        Me.KlawiszSprzedawcaZapisz.Name = "KlawiszSprzedawcaZapisz"
        Me.KlawiszSprzedawcaZapisz.Size = New System.Drawing.Size(268, 23)
        Me.KlawiszSprzedawcaZapisz.TabIndex = 230
        Me.KlawiszSprzedawcaZapisz.Text = "Zapisz"
        Me.KlawiszSprzedawcaZapisz.UseVisualStyleBackColor = True
        '
        'KlawiszSprzedawcaAnuluj
        '
        Me.KlawiszSprzedawcaAnuluj.Location = New System.Drawing.Point(296, 273)
        Me.KlawiszSprzedawcaAnuluj.Name = "KlawiszSprzedawcaAnuluj"
        Me.KlawiszSprzedawcaAnuluj.Size = New System.Drawing.Size(268, 23)
        Me.KlawiszSprzedawcaAnuluj.TabIndex = 229
        Me.KlawiszSprzedawcaAnuluj.Text = "Anuluj"
        Me.KlawiszSprzedawcaAnuluj.UseVisualStyleBackColor = True
        '
        'txtWystawiajacySprzedawcy
        '
        Me.txtWystawiajacySprzedawcy.Location = New System.Drawing.Point(140, 238)
        Me.txtWystawiajacySprzedawcy.MaxLength = 50
        Me.txtWystawiajacySprzedawcy.Name = "txtWystawiajacySprzedawcy"
        Me.txtWystawiajacySprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtWystawiajacySprzedawcy.TabIndex = 228
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 240)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(105, 13)
        Me.Label27.TabIndex = 227
        Me.Label27.Text = "Nazwisko  wystawcy"
        '
        'txtNumerKontaSprzedawcy
        '
        Me.txtNumerKontaSprzedawcy.Location = New System.Drawing.Point(140, 211)
        Me.txtNumerKontaSprzedawcy.MaxLength = 30
        Me.txtNumerKontaSprzedawcy.Name = "txtNumerKontaSprzedawcy"
        Me.txtNumerKontaSprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtNumerKontaSprzedawcy.TabIndex = 226
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 211)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(68, 13)
        Me.Label26.TabIndex = 225
        Me.Label26.Text = "Numer konta"
        '
        'txtNazwaBankuSprzedawcy
        '
        Me.txtNazwaBankuSprzedawcy.Location = New System.Drawing.Point(140, 184)
        Me.txtNazwaBankuSprzedawcy.MaxLength = 60
        Me.txtNazwaBankuSprzedawcy.Name = "txtNazwaBankuSprzedawcy"
        Me.txtNazwaBankuSprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtNazwaBankuSprzedawcy.TabIndex = 224
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 186)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(73, 13)
        Me.Label25.TabIndex = 223
        Me.Label25.Text = "Nazwa banku"
        '
        'txtNIPSprzedawcy
        '
        Me.txtNIPSprzedawcy.Location = New System.Drawing.Point(140, 157)
        Me.txtNIPSprzedawcy.MaxLength = 13
        Me.txtNIPSprzedawcy.Name = "txtNIPSprzedawcy"
        Me.txtNIPSprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtNIPSprzedawcy.TabIndex = 222
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(9, 158)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(84, 13)
        Me.Label24.TabIndex = 221
        Me.Label24.Text = "NIP sprzedawcy"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 132)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(114, 13)
        Me.Label23.TabIndex = 220
        Me.Label23.Text = "Kod pocztowy - Miasto"
        '
        'txtKodMiastoSprzedawcy
        '
        Me.txtKodMiastoSprzedawcy.Location = New System.Drawing.Point(140, 130)
        Me.txtKodMiastoSprzedawcy.MaxLength = 60
        Me.txtKodMiastoSprzedawcy.Name = "txtKodMiastoSprzedawcy"
        Me.txtKodMiastoSprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtKodMiastoSprzedawcy.TabIndex = 219
        '
        'txtAdresSprzedawcy
        '
        Me.txtAdresSprzedawcy.Location = New System.Drawing.Point(140, 103)
        Me.txtAdresSprzedawcy.MaxLength = 60
        Me.txtAdresSprzedawcy.Name = "txtAdresSprzedawcy"
        Me.txtAdresSprzedawcy.Size = New System.Drawing.Size(871, 20)
        Me.txtAdresSprzedawcy.TabIndex = 218
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 105)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 13)
        Me.Label22.TabIndex = 217
        Me.Label22.Text = "Adres sprzedawcy"
        '
        'txtNazwaSprzedawcy2
        '
        Me.txtNazwaSprzedawcy2.Location = New System.Drawing.Point(140, 76)
        Me.txtNazwaSprzedawcy2.MaxLength = 60
        Me.txtNazwaSprzedawcy2.Name = "txtNazwaSprzedawcy2"
        Me.txtNazwaSprzedawcy2.Size = New System.Drawing.Size(871, 20)
        Me.txtNazwaSprzedawcy2.TabIndex = 216
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(122, 13)
        Me.Label21.TabIndex = 215
        Me.Label21.Text = "Nazwa sprzedawcy cz.2"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(122, 13)
        Me.Label20.TabIndex = 214
        Me.Label20.Text = "Nazwa sprzedawcy cz.1"
        '
        'txtNazwaSprzedawcy1
        '
        Me.txtNazwaSprzedawcy1.Location = New System.Drawing.Point(140, 49)
        Me.txtNazwaSprzedawcy1.MaxLength = 60
        Me.txtNazwaSprzedawcy1.Name = "txtNazwaSprzedawcy1"
        Me.txtNazwaSprzedawcy1.Size = New System.Drawing.Size(871, 20)
        Me.txtNazwaSprzedawcy1.TabIndex = 213
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 13)
        Me.Label19.TabIndex = 212
        Me.Label19.Text = "Nazwa dokumentu"
        '
        'txtNazwaDokumentu
        '
        Me.txtNazwaDokumentu.Location = New System.Drawing.Point(140, 13)
        Me.txtNazwaDokumentu.MaxLength = 30
        Me.txtNazwaDokumentu.Name = "txtNazwaDokumentu"
        Me.txtNazwaDokumentu.Size = New System.Drawing.Size(871, 20)
        Me.txtNazwaDokumentu.TabIndex = 211
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1086, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 23)
        Me.Button1.TabIndex = 226
        Me.Button1.Text = "Drukowanie"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PrintDialogFaktura
        '
        Me.PrintDialogFaktura.UseEXDialog = True
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(0, 765)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(1024, 41)
        Me.Button6.TabIndex = 225
        Me.Button6.Text = "0; 765"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'frmFaktury
        '
        Me.frmFaktury.Controls.Add(Me.KlawiszPokazFaktury)
        Me.frmFaktury.Controls.Add(Me.TabelaWykazFaktur)
        Me.frmFaktury.Location = New System.Drawing.Point(0, 532)
        Me.frmFaktury.Name = "frmFaktury"
        Me.frmFaktury.Size = New System.Drawing.Size(1017, 107)
        Me.frmFaktury.TabIndex = 221
        Me.frmFaktury.TabStop = False
        Me.frmFaktury.Text = "Faktury"
        Me.frmFaktury.Visible = False
        '
        'frmProforma
        '
        Me.frmProforma.Location = New System.Drawing.Point(2, 705)
        Me.frmProforma.Name = "frmProforma"
        Me.frmProforma.Size = New System.Drawing.Size(1017, 54)
        Me.frmProforma.TabIndex = 220
        Me.frmProforma.TabStop = False
        Me.frmProforma.Text = "Proforma"
        Me.frmProforma.Visible = False
        '
        'txtKodKlienta
        '
        Me.txtKodKlienta.Enabled = False
        Me.txtKodKlienta.Location = New System.Drawing.Point(960, 53)
        Me.txtKodKlienta.MaxLength = 10
        Me.txtKodKlienta.Name = "txtKodKlienta"
        Me.txtKodKlienta.Size = New System.Drawing.Size(53, 20)
        Me.txtKodKlienta.TabIndex = 173
        Me.txtKodKlienta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Klient_Zapisz
        '
        Me.Klawisz_Klient_Zapisz.Location = New System.Drawing.Point(94, 53)
        Me.Klawisz_Klient_Zapisz.Name = "Klawisz_Klient_Zapisz"
        Me.Klawisz_Klient_Zapisz.Size = New System.Drawing.Size(85, 23)
        Me.Klawisz_Klient_Zapisz.TabIndex = 172
        Me.Klawisz_Klient_Zapisz.Text = "OK"
        Me.Klawisz_Klient_Zapisz.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 13)
        Me.Label6.TabIndex = 171
        Me.Label6.Text = "NIP lub nazwa"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(209, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 170
        Me.Label5.Text = "KLIENT"
        '
        'txtKlientUwagi
        '
        Me.txtKlientUwagi.Location = New System.Drawing.Point(262, 53)
        Me.txtKlientUwagi.MaxLength = 80
        Me.txtKlientUwagi.Name = "txtKlientUwagi"
        Me.txtKlientUwagi.Size = New System.Drawing.Size(692, 20)
        Me.txtKlientUwagi.TabIndex = 169
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(217, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 168
        Me.Label4.Text = "Uwagi"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(440, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 167
        Me.Label3.Text = "Adres"
        '
        'txtKlientAdres
        '
        Me.txtKlientAdres.Location = New System.Drawing.Point(610, 31)
        Me.txtKlientAdres.MaxLength = 60
        Me.txtKlientAdres.Name = "txtKlientAdres"
        Me.txtKlientAdres.Size = New System.Drawing.Size(403, 20)
        Me.txtKlientAdres.TabIndex = 166
        '
        'txtKlientMiasto
        '
        Me.txtKlientMiasto.Location = New System.Drawing.Point(476, 31)
        Me.txtKlientMiasto.MaxLength = 40
        Me.txtKlientMiasto.Name = "txtKlientMiasto"
        Me.txtKlientMiasto.Size = New System.Drawing.Size(128, 20)
        Me.txtKlientMiasto.TabIndex = 165
        '
        'frmKorektaVAT
        '
        Me.frmKorektaVAT.Location = New System.Drawing.Point(2, 645)
        Me.frmKorektaVAT.Name = "frmKorektaVAT"
        Me.frmKorektaVAT.Size = New System.Drawing.Size(1017, 54)
        Me.frmKorektaVAT.TabIndex = 219
        Me.frmKorektaVAT.TabStop = False
        Me.frmKorektaVAT.Text = "Korekta VAT"
        Me.frmKorektaVAT.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(344, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 164
        Me.Label2.Text = "Kod"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(218, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 163
        Me.Label1.Text = "NIP"
        '
        'txtKlientKodPocztowy
        '
        Me.txtKlientKodPocztowy.Location = New System.Drawing.Point(372, 31)
        Me.txtKlientKodPocztowy.MaxLength = 6
        Me.txtKlientKodPocztowy.Name = "txtKlientKodPocztowy"
        Me.txtKlientKodPocztowy.Size = New System.Drawing.Size(66, 20)
        Me.txtKlientKodPocztowy.TabIndex = 162
        '
        'txtKlientNIP
        '
        Me.txtKlientNIP.Location = New System.Drawing.Point(262, 31)
        Me.txtKlientNIP.MaxLength = 15
        Me.txtKlientNIP.Name = "txtKlientNIP"
        Me.txtKlientNIP.Size = New System.Drawing.Size(81, 20)
        Me.txtKlientNIP.TabIndex = 161
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(452, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(21, 13)
        Me.Label17.TabIndex = 209
        Me.Label17.Text = "dni"
        '
        'txtKlientNazwa
        '
        Me.txtKlientNazwa.Location = New System.Drawing.Point(262, 9)
        Me.txtKlientNazwa.MaxLength = 80
        Me.txtKlientNazwa.Name = "txtKlientNazwa"
        Me.txtKlientNazwa.Size = New System.Drawing.Size(751, 20)
        Me.txtKlientNazwa.TabIndex = 159
        '
        'txtDniZaplaty
        '
        Me.txtDniZaplaty.Location = New System.Drawing.Point(418, 7)
        Me.txtDniZaplaty.Name = "txtDniZaplaty"
        Me.txtDniZaplaty.Size = New System.Drawing.Size(31, 20)
        Me.txtDniZaplaty.TabIndex = 160
        Me.txtDniZaplaty.Text = "14"
        Me.txtDniZaplaty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboSposobZaplaty
        '
        Me.cboSposobZaplaty.FormattingEnabled = True
        Me.cboSposobZaplaty.Location = New System.Drawing.Point(245, 7)
        Me.cboSposobZaplaty.Name = "cboSposobZaplaty"
        Me.cboSposobZaplaty.Size = New System.Drawing.Size(170, 21)
        Me.cboSposobZaplaty.TabIndex = 159
        '
        'txtDataFaktury
        '
        Me.txtDataFaktury.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDataFaktury.Location = New System.Drawing.Point(126, 8)
        Me.txtDataFaktury.MaxLength = 10
        Me.txtDataFaktury.Name = "txtDataFaktury"
        Me.txtDataFaktury.Size = New System.Drawing.Size(100, 20)
        Me.txtDataFaktury.TabIndex = 9
        Me.txtDataFaktury.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmKlient
        '
        Me.frmKlient.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(192, Byte), Int32))
        Me.frmKlient.Controls.Add(Me.txtKodKlienta)
        Me.frmKlient.Controls.Add(Me.Klawisz_Klient_Zapisz)
        Me.frmKlient.Controls.Add(Me.Label6)
        Me.frmKlient.Controls.Add(Me.Label5)
        Me.frmKlient.Controls.Add(Me.txtKlientUwagi)
        Me.frmKlient.Controls.Add(Me.Label4)
        Me.frmKlient.Controls.Add(Me.Label3)
        Me.frmKlient.Controls.Add(Me.txtKlientAdres)
        Me.frmKlient.Controls.Add(Me.txtKlientMiasto)
        Me.frmKlient.Controls.Add(Me.Label2)
        Me.frmKlient.Controls.Add(Me.Label1)
        Me.frmKlient.Controls.Add(Me.txtKlientKodPocztowy)
        Me.frmKlient.Controls.Add(Me.txtKlientNIP)
        Me.frmKlient.Controls.Add(Me.txtKlientNazwa)
        Me.frmKlient.Controls.Add(Me.txtKlientSzukaj)
        Me.frmKlient.Controls.Add(Me.Klawisz_Klient_Szukaj)
        Me.frmKlient.Location = New System.Drawing.Point(3, 27)
        Me.frmKlient.Name = "frmKlient"
        Me.frmKlient.Size = New System.Drawing.Size(1017, 78)
        Me.frmKlient.TabIndex = 213
        Me.frmKlient.TabStop = False
        Me.frmKlient.Visible = False
        '
        'txtKlientSzukaj
        '
        Me.txtKlientSzukaj.Location = New System.Drawing.Point(0, 9)
        Me.txtKlientSzukaj.MaxLength = 20
        Me.txtKlientSzukaj.Name = "txtKlientSzukaj"
        Me.txtKlientSzukaj.Size = New System.Drawing.Size(179, 20)
        Me.txtKlientSzukaj.TabIndex = 157
        Me.txtKlientSzukaj.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Klient_Szukaj
        '
        Me.Klawisz_Klient_Szukaj.Location = New System.Drawing.Point(0, 53)
        Me.Klawisz_Klient_Szukaj.Name = "Klawisz_Klient_Szukaj"
        Me.Klawisz_Klient_Szukaj.Size = New System.Drawing.Size(85, 23)
        Me.Klawisz_Klient_Szukaj.TabIndex = 1
        Me.Klawisz_Klient_Szukaj.Text = "Szukaj"
        Me.Klawisz_Klient_Szukaj.UseVisualStyleBackColor = True
        '
        'txtNumerFaktury
        '
        Me.txtNumerFaktury.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNumerFaktury.Location = New System.Drawing.Point(0, 8)
        Me.txtNumerFaktury.MaxLength = 12
        Me.txtNumerFaktury.Name = "txtNumerFaktury"
        Me.txtNumerFaktury.Size = New System.Drawing.Size(120, 20)
        Me.txtNumerFaktury.TabIndex = 8
        Me.txtNumerFaktury.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Enabled = False
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(480, 6)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(108, 23)
        Me.Klawisz_Zapisz.TabIndex = 5
        Me.Klawisz_Zapisz.Text = "Zapis faktury"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'frmNumerFaktury
        '
        Me.frmNumerFaktury.Controls.Add(Me.Label17)
        Me.frmNumerFaktury.Controls.Add(Me.txtDniZaplaty)
        Me.frmNumerFaktury.Controls.Add(Me.cboSposobZaplaty)
        Me.frmNumerFaktury.Controls.Add(Me.txtDataFaktury)
        Me.frmNumerFaktury.Controls.Add(Me.txtNumerFaktury)
        Me.frmNumerFaktury.Controls.Add(Me.Klawisz_Zapisz)
        Me.frmNumerFaktury.Location = New System.Drawing.Point(315, -2)
        Me.frmNumerFaktury.Name = "frmNumerFaktury"
        Me.frmNumerFaktury.Size = New System.Drawing.Size(588, 29)
        Me.frmNumerFaktury.TabIndex = 211
        Me.frmNumerFaktury.TabStop = False
        Me.frmNumerFaktury.Visible = False
        '
        'txtProduktNetto
        '
        Me.txtProduktNetto.Location = New System.Drawing.Point(537, 31)
        Me.txtProduktNetto.MaxLength = 10
        Me.txtProduktNetto.Name = "txtProduktNetto"
        Me.txtProduktNetto.Size = New System.Drawing.Size(103, 20)
        Me.txtProduktNetto.TabIndex = 191
        Me.txtProduktNetto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(398, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 190
        Me.Label9.Text = "Upust"
        '
        'txtProduktUpust
        '
        Me.txtProduktUpust.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(192, Byte), Int32))
        Me.txtProduktUpust.Location = New System.Drawing.Point(435, 31)
        Me.txtProduktUpust.MaxLength = 2
        Me.txtProduktUpust.Name = "txtProduktUpust"
        Me.txtProduktUpust.Size = New System.Drawing.Size(63, 20)
        Me.txtProduktUpust.TabIndex = 189
        Me.txtProduktUpust.Text = "0"
        Me.txtProduktUpust.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(217, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 188
        Me.Label8.Text = "Ilość"
        '
        'txtProduktIlosc
        '
        Me.txtProduktIlosc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(192, Byte), Int32))
        Me.txtProduktIlosc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProduktIlosc.Location = New System.Drawing.Point(262, 31)
        Me.txtProduktIlosc.MaxLength = 10
        Me.txtProduktIlosc.Name = "txtProduktIlosc"
        Me.txtProduktIlosc.Size = New System.Drawing.Size(63, 20)
        Me.txtProduktIlosc.TabIndex = 187
        Me.txtProduktIlosc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(193, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 186
        Me.Label7.Text = "PRODUKT"
        '
        'txtProduktNazwa
        '
        Me.txtProduktNazwa.Location = New System.Drawing.Point(262, 9)
        Me.txtProduktNazwa.MaxLength = 70
        Me.txtProduktNazwa.Name = "txtProduktNazwa"
        Me.txtProduktNazwa.Size = New System.Drawing.Size(692, 20)
        Me.txtProduktNazwa.TabIndex = 185
        '
        'txtProduktSzukaj
        '
        Me.txtProduktSzukaj.Location = New System.Drawing.Point(1, 9)
        Me.txtProduktSzukaj.MaxLength = 20
        Me.txtProduktSzukaj.Name = "txtProduktSzukaj"
        Me.txtProduktSzukaj.Size = New System.Drawing.Size(179, 20)
        Me.txtProduktSzukaj.TabIndex = 184
        Me.txtProduktSzukaj.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmProdukt
        '
        Me.frmProdukt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Int32), CType(CType(255, Byte), Int32), CType(CType(192, Byte), Int32))
        Me.frmProdukt.Controls.Add(Me.txtKodProduktu)
        Me.frmProdukt.Controls.Add(Me.Label16)
        Me.frmProdukt.Controls.Add(Me.Label15)
        Me.frmProdukt.Controls.Add(Me.Label14)
        Me.frmProdukt.Controls.Add(Me.txtFakturaBrutto)
        Me.frmProdukt.Controls.Add(Me.txtFakturaVAT)
        Me.frmProdukt.Controls.Add(Me.txtFakturaNetto)
        Me.frmProdukt.Controls.Add(Me.Klawisz_Produkt_Zapisz)
        Me.frmProdukt.Controls.Add(Me.Label18)
        Me.frmProdukt.Controls.Add(Me.txtProduktJm)
        Me.frmProdukt.Controls.Add(Me.Label13)
        Me.frmProdukt.Controls.Add(Me.txtProduktZapas)
        Me.frmProdukt.Controls.Add(Me.Label12)
        Me.frmProdukt.Controls.Add(Me.txtProduktBrutto)
        Me.frmProdukt.Controls.Add(Me.Label11)
        Me.frmProdukt.Controls.Add(Me.txtProduktVAT)
        Me.frmProdukt.Controls.Add(Me.Label10)
        Me.frmProdukt.Controls.Add(Me.txtProduktNetto)
        Me.frmProdukt.Controls.Add(Me.Label9)
        Me.frmProdukt.Controls.Add(Me.txtProduktUpust)
        Me.frmProdukt.Controls.Add(Me.Label8)
        Me.frmProdukt.Controls.Add(Me.txtProduktIlosc)
        Me.frmProdukt.Controls.Add(Me.Label7)
        Me.frmProdukt.Controls.Add(Me.txtProduktNazwa)
        Me.frmProdukt.Controls.Add(Me.txtProduktSzukaj)
        Me.frmProdukt.Controls.Add(Me.Klawisz_Produkt_Szukaj)
        Me.frmProdukt.Location = New System.Drawing.Point(3, 106)
        Me.frmProdukt.Name = "frmProdukt"
        Me.frmProdukt.Size = New System.Drawing.Size(1017, 78)
        Me.frmProdukt.TabIndex = 218
        Me.frmProdukt.TabStop = False
        Me.frmProdukt.Visible = False
        '
        'Klawisz_Produkt_Szukaj
        '
        Me.Klawisz_Produkt_Szukaj.Location = New System.Drawing.Point(0, 33)
        Me.Klawisz_Produkt_Szukaj.Name = "Klawisz_Produkt_Szukaj"
        Me.Klawisz_Produkt_Szukaj.Size = New System.Drawing.Size(85, 23)
        Me.Klawisz_Produkt_Szukaj.TabIndex = 183
        Me.Klawisz_Produkt_Szukaj.Text = "Szukaj"
        Me.Klawisz_Produkt_Szukaj.UseVisualStyleBackColor = True
        '
        'cboFunkcje
        '
        Me.cboFunkcje.FormattingEnabled = True
        Me.cboFunkcje.Location = New System.Drawing.Point(94, 5)
        Me.cboFunkcje.Name = "cboFunkcje"
        Me.cboFunkcje.Size = New System.Drawing.Size(215, 21)
        Me.cboFunkcje.TabIndex = 216
        '
        'Button10
        '
        Me.Button10.Enabled = False
        Me.Button10.Location = New System.Drawing.Point(1022, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(58, 807)
        Me.Button10.TabIndex = 215
        Me.Button10.Text = "1022; 0"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(909, 4)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(108, 23)
        Me.Klawisz_Koniec.TabIndex = 214
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_FakturaVAT
        '
        Me.Klawisz_FakturaVAT.Location = New System.Drawing.Point(3, 4)
        Me.Klawisz_FakturaVAT.Name = "Klawisz_FakturaVAT"
        Me.Klawisz_FakturaVAT.Size = New System.Drawing.Size(85, 23)
        Me.Klawisz_FakturaVAT.TabIndex = 212
        Me.Klawisz_FakturaVAT.Text = "Faktura"
        Me.Klawisz_FakturaVAT.UseVisualStyleBackColor = True
        '
        'Faktury
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1410, 873)
        Me.Controls.Add(Me.TabelaKlienci)
        Me.Controls.Add(Me.TabelaFaktury)
        Me.Controls.Add(Me.TabelaProdukty)
        Me.Controls.Add(Me.frmSprzedawca)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.frmFaktury)
        Me.Controls.Add(Me.frmProforma)
        Me.Controls.Add(Me.frmKorektaVAT)
        Me.Controls.Add(Me.frmKlient)
        Me.Controls.Add(Me.frmNumerFaktury)
        Me.Controls.Add(Me.frmProdukt)
        Me.Controls.Add(Me.cboFunkcje)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Klawisz_FakturaVAT)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Faktury"
        Me.Text = "Faktury"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TabelaKlienci, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaFaktury, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaProdukty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaWykazFaktur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSprzedawca.ResumeLayout(False)
        Me.frmSprzedawca.PerformLayout()
        Me.frmFaktury.ResumeLayout(False)
        Me.frmKlient.ResumeLayout(False)
        Me.frmKlient.PerformLayout()
        Me.frmNumerFaktury.ResumeLayout(False)
        Me.frmNumerFaktury.PerformLayout()
        Me.frmProdukt.ResumeLayout(False)
        Me.frmProdukt.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
