Namespace Hotel
Partial Class Recepcja
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Tabela_Pokoje = New System.Windows.Forms.DataGridView()
        Me.Pokoj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rodzaj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Typ_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rodzaj_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Adres_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Port_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.Ramka_szukaj = New System.Windows.Forms.GroupBox()
        Me.Klawisz_depozytor = New System.Windows.Forms.Button()
        Me.Klawisz_Usun_karte = New System.Windows.Forms.Button()
        Me.Klawisz_wyczysc = New System.Windows.Forms.Button()
        Me.Klawisz_ktore_pokoje_otwiera_karta = New System.Windows.Forms.Button()
        Me.Klawisz_Usun_ze_wszystkich = New System.Windows.Forms.Button()
        Me.Do_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Nazwa_karty = New System.Windows.Forms.TextBox()
        Me.Klawisz_Zablokuj_niewazne = New System.Windows.Forms.Button()
        Me.Klawisz_Wpisz_karte = New System.Windows.Forms.Button()
        Me.Klawisz_rezerwacje = New System.Windows.Forms.Button()
        Me.Klawisz_Czytaj_i_Szukaj = New System.Windows.Forms.Button()
        Me.Klawisz_Sprawdz_karte = New System.Windows.Forms.Button()
        Me.Bezterminowa = New System.Windows.Forms.CheckBox()
        Me.txtNumer_pokoju = New System.Windows.Forms.TextBox()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Klawisz_Zdarzenia = New System.Windows.Forms.Button()
        Me.Ramka_czytanie = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DoOdczytania = New System.Windows.Forms.TextBox()
        Me.Odczytanych = New System.Windows.Forms.TextBox()
        Me.txtRekord = New System.Windows.Forms.TextBox()
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboDoba = New System.Windows.Forms.ComboBox()
        Me.txtKod = New System.Windows.Forms.TextBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.txtNumKarty = New System.Windows.Forms.TextBox()
        Me.Tabela_Karty = New System.Windows.Forms.DataGridView()
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumKarty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ważna = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ramka_rezerwacje = New System.Windows.Forms.GroupBox()
        Me.Klawisz_nastepna_rezerwacja = New System.Windows.Forms.Button()
        Me.Klawisz_rezerwacje_zamknij = New System.Windows.Forms.Button()
        Me.Ramka_gosc = New System.Windows.Forms.GroupBox()
        Me.cboDaty_pobytu = New System.Windows.Forms.ComboBox()
        Me.R_kod = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Klawisz_rezerwacje_usun = New System.Windows.Forms.Button()
        Me.R_gs = New System.Windows.Forms.TextBox()
        Me.R_linia = New System.Windows.Forms.TextBox()
        Me.R_adres_LO = New System.Windows.Forms.TextBox()
        Me.R_dni = New System.Windows.Forms.TextBox()
        Me.R_adres_HI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Klawisz_rezerwacje_zapisz = New System.Windows.Forms.Button()
        Me.R_adres_HHI = New System.Windows.Forms.TextBox()
        Me.R_data = New System.Windows.Forms.TextBox()
        Me.R_lp_gosc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.R_dokument = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Napis_od_dnia = New System.Windows.Forms.Label()
        Me.R_pokoj = New System.Windows.Forms.TextBox()
        Me.R_numer = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.R_telefon = New System.Windows.Forms.TextBox()
        Me.R_nip = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.R_firma = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.R_adres = New System.Windows.Forms.TextBox()
        Me.R_miasto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.R_nazwisko = New System.Windows.Forms.TextBox()
        Me.Rezerwacja_od_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Tabela_rezerwacje = New System.Windows.Forms.DataGridView()
        Me.Ramka_PIN = New System.Windows.Forms.GroupBox()
        Me.Klawisz_PIN_wszystkie_dni = New System.Windows.Forms.Button()
        Me.Tabela_Ogolne = New System.Windows.Forms.DataGridView()
        Me.o_Pokoj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Rodzaj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_GS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Typ_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Rodzaj_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Adres_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.o_Port_BR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Klawisz_wpisz_PIN = New System.Windows.Forms.Button()
        Me.Klawisz_sprawdz_PIN = New System.Windows.Forms.Button()
        Me.Klawisz_usun_PIN = New System.Windows.Forms.Button()
        Me.Timer_wpisanie_rezerwacji = New System.Windows.Forms.Timer(Me.components)
        Me.Klawisz_temperatura = New System.Windows.Forms.Button()
        Me.Wolny_Do = New System.Windows.Forms.DateTimePicker()
        Me.Klawisz_wpisz_wolny = New System.Windows.Forms.Button()
        Me.Klawisz_sprawdz_wolny = New System.Windows.Forms.Button()
        Me.Klawisz_usun_wolny = New System.Windows.Forms.Button()
        Me.Ramka_wolne = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        CType(Me.Tabela_Pokoje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ramka_szukaj.SuspendLayout()
        Me.Ramka_czytanie.SuspendLayout()
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_rezerwacje.SuspendLayout()
        Me.Ramka_gosc.SuspendLayout()
        CType(Me.Tabela_rezerwacje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ramka_PIN.SuspendLayout()
        CType(Me.Tabela_Ogolne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ramka_wolne.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabela_Pokoje
        '
        Me.Tabela_Pokoje.AllowUserToAddRows = False
        Me.Tabela_Pokoje.AllowUserToDeleteRows = False
        Me.Tabela_Pokoje.AllowUserToResizeColumns = False
        Me.Tabela_Pokoje.AllowUserToResizeRows = False
        Me.Tabela_Pokoje.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Pokoje.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Pokoje.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Tabela_Pokoje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Pokoje.ColumnHeadersVisible = False
        Me.Tabela_Pokoje.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Pokoj, Me.Rodzaj, Me.Linia, Me.GS, Me.Typ_BR, Me.Rodzaj_BR, Me.Adres_BR, Me.Port_BR})
        Me.Tabela_Pokoje.Location = New System.Drawing.Point(2, 7)
        Me.Tabela_Pokoje.MultiSelect = False
        Me.Tabela_Pokoje.Name = "Tabela_Pokoje"
        Me.Tabela_Pokoje.ReadOnly = True
        Me.Tabela_Pokoje.RowHeadersVisible = False
        Me.Tabela_Pokoje.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Pokoje.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.Tabela_Pokoje.RowTemplate.Height = 18
        Me.Tabela_Pokoje.RowTemplate.ReadOnly = True
        Me.Tabela_Pokoje.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Pokoje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Pokoje.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Pokoje.ShowCellToolTips = False
        Me.Tabela_Pokoje.Size = New System.Drawing.Size(200, 754)
        Me.Tabela_Pokoje.TabIndex = 172
        '
        'Pokoj
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pokoj.DefaultCellStyle = DataGridViewCellStyle14
        Me.Pokoj.HeaderText = "Pokój"
        Me.Pokoj.Name = "Pokoj"
        Me.Pokoj.ReadOnly = True
        Me.Pokoj.Width = 200
        '
        'Rodzaj
        '
        Me.Rodzaj.HeaderText = "Rodz"
        Me.Rodzaj.Name = "Rodzaj"
        Me.Rodzaj.ReadOnly = True
        Me.Rodzaj.Width = 35
        '
        'Linia
        '
        Me.Linia.HeaderText = "Linia"
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.Width = 50
        '
        'GS
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.GS.DefaultCellStyle = DataGridViewCellStyle15
        Me.GS.HeaderText = "GS"
        Me.GS.Name = "GS"
        Me.GS.ReadOnly = True
        Me.GS.Width = 50
        '
        'Typ_BR
        '
        Me.Typ_BR.HeaderText = "Typ_BR"
        Me.Typ_BR.Name = "Typ_BR"
        Me.Typ_BR.ReadOnly = True
        '
        'Rodzaj_BR
        '
        Me.Rodzaj_BR.HeaderText = "Rodzaj_BR"
        Me.Rodzaj_BR.Name = "Rodzaj_BR"
        Me.Rodzaj_BR.ReadOnly = True
        '
        'Adres_BR
        '
        Me.Adres_BR.HeaderText = "Adres_BR"
        Me.Adres_BR.Name = "Adres_BR"
        Me.Adres_BR.ReadOnly = True
        '
        'Port_BR
        '
        Me.Port_BR.HeaderText = "Port_BR"
        Me.Port_BR.Name = "Port_BR"
        Me.Port_BR.ReadOnly = True
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(4, 45)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(133, 12)
        Me.Tasma.TabIndex = 170
        '
        'Ramka_szukaj
        '
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_depozytor)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Usun_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_wyczysc)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_ktore_pokoje_otwiera_karta)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Usun_ze_wszystkich)
        Me.Ramka_szukaj.Controls.Add(Me.Do_dnia)
        Me.Ramka_szukaj.Controls.Add(Me.Nazwa_karty)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Zablokuj_niewazne)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Wpisz_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_rezerwacje)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Czytaj_i_Szukaj)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Sprawdz_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Bezterminowa)
        Me.Ramka_szukaj.Controls.Add(Me.Tasma)
        Me.Ramka_szukaj.Controls.Add(Me.txtNumer_pokoju)
        Me.Ramka_szukaj.Location = New System.Drawing.Point(205, 0)
        Me.Ramka_szukaj.Name = "Ramka_szukaj"
        Me.Ramka_szukaj.Size = New System.Drawing.Size(417, 172)
        Me.Ramka_szukaj.TabIndex = 168
        Me.Ramka_szukaj.TabStop = False
        '
        'Klawisz_depozytor
        '
        Me.Klawisz_depozytor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_depozytor.Location = New System.Drawing.Point(141, 136)
        Me.Klawisz_depozytor.Name = "Klawisz_depozytor"
        Me.Klawisz_depozytor.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_depozytor.TabIndex = 314
        Me.Klawisz_depozytor.Text = "Depozytor"
        Me.Klawisz_depozytor.UseVisualStyleBackColor = False
        Me.Klawisz_depozytor.Visible = False
        '
        'Klawisz_Usun_karte
        '
        Me.Klawisz_Usun_karte.Location = New System.Drawing.Point(279, 64)
        Me.Klawisz_Usun_karte.Name = "Klawisz_Usun_karte"
        Me.Klawisz_Usun_karte.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Usun_karte.TabIndex = 250
        Me.Klawisz_Usun_karte.Text = "Usuń kartę"
        Me.Klawisz_Usun_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_wyczysc
        '
        Me.Klawisz_wyczysc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_wyczysc.Location = New System.Drawing.Point(3, 137)
        Me.Klawisz_wyczysc.Name = "Klawisz_wyczysc"
        Me.Klawisz_wyczysc.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_wyczysc.TabIndex = 249
        Me.Klawisz_wyczysc.Text = "Wyczyść"
        Me.Klawisz_wyczysc.UseVisualStyleBackColor = False
        '
        'Klawisz_ktore_pokoje_otwiera_karta
        '
        Me.Klawisz_ktore_pokoje_otwiera_karta.Location = New System.Drawing.Point(3, 100)
        Me.Klawisz_ktore_pokoje_otwiera_karta.Name = "Klawisz_ktore_pokoje_otwiera_karta"
        Me.Klawisz_ktore_pokoje_otwiera_karta.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_ktore_pokoje_otwiera_karta.TabIndex = 182
        Me.Klawisz_ktore_pokoje_otwiera_karta.Text = "Które pokoje otwiera"
        Me.Klawisz_ktore_pokoje_otwiera_karta.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun_ze_wszystkich
        '
        Me.Klawisz_Usun_ze_wszystkich.Location = New System.Drawing.Point(141, 100)
        Me.Klawisz_Usun_ze_wszystkich.Name = "Klawisz_Usun_ze_wszystkich"
        Me.Klawisz_Usun_ze_wszystkich.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Usun_ze_wszystkich.TabIndex = 174
        Me.Klawisz_Usun_ze_wszystkich.Text = "Zablokuj kartę"
        Me.Klawisz_Usun_ze_wszystkich.UseVisualStyleBackColor = True
        '
        'Do_dnia
        '
        Me.Do_dnia.Enabled = False
        Me.Do_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Do_dnia.Location = New System.Drawing.Point(322, 38)
        Me.Do_dnia.Name = "Do_dnia"
        Me.Do_dnia.Size = New System.Drawing.Size(91, 20)
        Me.Do_dnia.TabIndex = 173
        '
        'Nazwa_karty
        '
        Me.Nazwa_karty.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Nazwa_karty.Location = New System.Drawing.Point(143, 10)
        Me.Nazwa_karty.Name = "Nazwa_karty"
        Me.Nazwa_karty.ReadOnly = True
        Me.Nazwa_karty.Size = New System.Drawing.Size(173, 21)
        Me.Nazwa_karty.TabIndex = 68
        Me.Nazwa_karty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Zablokuj_niewazne
        '
        Me.Klawisz_Zablokuj_niewazne.Location = New System.Drawing.Point(279, 100)
        Me.Klawisz_Zablokuj_niewazne.Name = "Klawisz_Zablokuj_niewazne"
        Me.Klawisz_Zablokuj_niewazne.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Zablokuj_niewazne.TabIndex = 178
        Me.Klawisz_Zablokuj_niewazne.Text = "Zablokuj nieważne karty"
        Me.Klawisz_Zablokuj_niewazne.UseVisualStyleBackColor = True
        '
        'Klawisz_Wpisz_karte
        '
        Me.Klawisz_Wpisz_karte.Location = New System.Drawing.Point(3, 64)
        Me.Klawisz_Wpisz_karte.Name = "Klawisz_Wpisz_karte"
        Me.Klawisz_Wpisz_karte.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Wpisz_karte.TabIndex = 67
        Me.Klawisz_Wpisz_karte.Text = "Wpisz kartę"
        Me.Klawisz_Wpisz_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_rezerwacje
        '
        Me.Klawisz_rezerwacje.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_rezerwacje.Location = New System.Drawing.Point(279, 136)
        Me.Klawisz_rezerwacje.Name = "Klawisz_rezerwacje"
        Me.Klawisz_rezerwacje.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_rezerwacje.TabIndex = 181
        Me.Klawisz_rezerwacje.Text = "Rezerwacje"
        Me.Klawisz_rezerwacje.UseVisualStyleBackColor = False
        '
        'Klawisz_Czytaj_i_Szukaj
        '
        Me.Klawisz_Czytaj_i_Szukaj.Location = New System.Drawing.Point(3, 9)
        Me.Klawisz_Czytaj_i_Szukaj.Name = "Klawisz_Czytaj_i_Szukaj"
        Me.Klawisz_Czytaj_i_Szukaj.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Czytaj_i_Szukaj.TabIndex = 66
        Me.Klawisz_Czytaj_i_Szukaj.Text = "Odczytaj kartę"
        Me.Klawisz_Czytaj_i_Szukaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Sprawdz_karte
        '
        Me.Klawisz_Sprawdz_karte.Location = New System.Drawing.Point(141, 64)
        Me.Klawisz_Sprawdz_karte.Name = "Klawisz_Sprawdz_karte"
        Me.Klawisz_Sprawdz_karte.Size = New System.Drawing.Size(135, 30)
        Me.Klawisz_Sprawdz_karte.TabIndex = 20
        Me.Klawisz_Sprawdz_karte.Text = "Sprawdź kartę"
        Me.Klawisz_Sprawdz_karte.UseVisualStyleBackColor = True
        '
        'Bezterminowa
        '
        Me.Bezterminowa.AutoSize = True
        Me.Bezterminowa.Checked = True
        Me.Bezterminowa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Bezterminowa.Location = New System.Drawing.Point(322, 14)
        Me.Bezterminowa.Name = "Bezterminowa"
        Me.Bezterminowa.Size = New System.Drawing.Size(91, 17)
        Me.Bezterminowa.TabIndex = 153
        Me.Bezterminowa.Text = "bezterminowa"
        Me.Bezterminowa.UseVisualStyleBackColor = True
        '
        'txtNumer_pokoju
        '
        Me.txtNumer_pokoju.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNumer_pokoju.Location = New System.Drawing.Point(143, 38)
        Me.txtNumer_pokoju.Name = "txtNumer_pokoju"
        Me.txtNumer_pokoju.ReadOnly = True
        Me.txtNumer_pokoju.Size = New System.Drawing.Size(173, 21)
        Me.txtNumer_pokoju.TabIndex = 69
        Me.txtNumer_pokoju.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(816, 10)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(200, 30)
        Me.Klawisz_Koniec.TabIndex = 179
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_Zdarzenia
        '
        Me.Klawisz_Zdarzenia.Location = New System.Drawing.Point(626, 10)
        Me.Klawisz_Zdarzenia.Name = "Klawisz_Zdarzenia"
        Me.Klawisz_Zdarzenia.Size = New System.Drawing.Size(184, 30)
        Me.Klawisz_Zdarzenia.TabIndex = 176
        Me.Klawisz_Zdarzenia.Text = "Odczytaj zdarzenia"
        Me.Klawisz_Zdarzenia.UseVisualStyleBackColor = True
        '
        'Ramka_czytanie
        '
        Me.Ramka_czytanie.Controls.Add(Me.Label7)
        Me.Ramka_czytanie.Controls.Add(Me.DoOdczytania)
        Me.Ramka_czytanie.Controls.Add(Me.Odczytanych)
        Me.Ramka_czytanie.Controls.Add(Me.txtRekord)
        Me.Ramka_czytanie.Location = New System.Drawing.Point(815, 44)
        Me.Ramka_czytanie.Name = "Ramka_czytanie"
        Me.Ramka_czytanie.Size = New System.Drawing.Size(201, 128)
        Me.Ramka_czytanie.TabIndex = 177
        Me.Ramka_czytanie.TabStop = False
        Me.Ramka_czytanie.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(78, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 16)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "proszę czekać"
        '
        'DoOdczytania
        '
        Me.DoOdczytania.Location = New System.Drawing.Point(3, 51)
        Me.DoOdczytania.Name = "DoOdczytania"
        Me.DoOdczytania.ReadOnly = True
        Me.DoOdczytania.Size = New System.Drawing.Size(62, 20)
        Me.DoOdczytania.TabIndex = 79
        Me.DoOdczytania.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Odczytanych
        '
        Me.Odczytanych.Location = New System.Drawing.Point(3, 79)
        Me.Odczytanych.MaxLength = 5
        Me.Odczytanych.Name = "Odczytanych"
        Me.Odczytanych.ReadOnly = True
        Me.Odczytanych.Size = New System.Drawing.Size(62, 20)
        Me.Odczytanych.TabIndex = 78
        Me.Odczytanych.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRekord
        '
        Me.txtRekord.Location = New System.Drawing.Point(3, 23)
        Me.txtRekord.Name = "txtRekord"
        Me.txtRekord.ReadOnly = True
        Me.txtRekord.Size = New System.Drawing.Size(195, 20)
        Me.txtRekord.TabIndex = 77
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 173
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 175
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(0, 765)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 174
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'cboDoba
        '
        Me.cboDoba.Enabled = False
        Me.cboDoba.FormattingEnabled = True
        Me.cboDoba.Location = New System.Drawing.Point(1024, 48)
        Me.cboDoba.Name = "cboDoba"
        Me.cboDoba.Size = New System.Drawing.Size(54, 21)
        Me.cboDoba.TabIndex = 156
        Me.cboDoba.Visible = False
        '
        'txtKod
        '
        Me.txtKod.Enabled = False
        Me.txtKod.Location = New System.Drawing.Point(1024, 3)
        Me.txtKod.Name = "txtKod"
        Me.txtKod.ReadOnly = True
        Me.txtKod.Size = New System.Drawing.Size(54, 20)
        Me.txtKod.TabIndex = 40
        Me.txtKod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKod.Visible = False
        '
        'txtNumKarty
        '
        Me.txtNumKarty.Enabled = False
        Me.txtNumKarty.Location = New System.Drawing.Point(1024, 26)
        Me.txtNumKarty.MaxLength = 14
        Me.txtNumKarty.Name = "txtNumKarty"
        Me.txtNumKarty.ReadOnly = True
        Me.txtNumKarty.Size = New System.Drawing.Size(54, 20)
        Me.txtNumKarty.TabIndex = 178
        Me.txtNumKarty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNumKarty.Visible = False
        '
        'Tabela_Karty
        '
        Me.Tabela_Karty.AllowUserToAddRows = False
        Me.Tabela_Karty.AllowUserToDeleteRows = False
        Me.Tabela_Karty.AllowUserToResizeColumns = False
        Me.Tabela_Karty.AllowUserToResizeRows = False
        Me.Tabela_Karty.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Karty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Karty.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.Tabela_Karty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Karty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.NumKarty, Me.Nazwisko, Me.Typ, Me.Ważna})
        Me.Tabela_Karty.Location = New System.Drawing.Point(205, 171)
        Me.Tabela_Karty.MultiSelect = False
        Me.Tabela_Karty.Name = "Tabela_Karty"
        Me.Tabela_Karty.ReadOnly = True
        Me.Tabela_Karty.RowHeadersVisible = False
        Me.Tabela_Karty.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Karty.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.Tabela_Karty.RowTemplate.Height = 18
        Me.Tabela_Karty.RowTemplate.ReadOnly = True
        Me.Tabela_Karty.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Karty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Karty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Karty.ShowCellToolTips = False
        Me.Tabela_Karty.Size = New System.Drawing.Size(221, 590)
        Me.Tabela_Karty.TabIndex = 179
        Me.Tabela_Karty.Visible = False
        '
        'Lp
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle17
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Visible = False
        Me.Lp.Width = 40
        '
        'NumKarty
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NumKarty.DefaultCellStyle = DataGridViewCellStyle18
        Me.NumKarty.HeaderText = "Numer"
        Me.NumKarty.Name = "NumKarty"
        Me.NumKarty.ReadOnly = True
        Me.NumKarty.Width = 70
        '
        'Nazwisko
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Nazwisko.DefaultCellStyle = DataGridViewCellStyle19
        Me.Nazwisko.HeaderText = "Nazwa"
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Width = 150
        '
        'Typ
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Typ.DefaultCellStyle = DataGridViewCellStyle21
        Me.Typ.HeaderText = "Typ"
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        Me.Typ.Width = 200
        '
        'Ważna
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ważna.DefaultCellStyle = DataGridViewCellStyle2
        Me.Ważna.HeaderText = "Ważna"
        Me.Ważna.Name = "Ważna"
        Me.Ważna.ReadOnly = True
        '
        'ramka_rezerwacje
        '
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_nastepna_rezerwacja)
        Me.ramka_rezerwacje.Controls.Add(Me.Klawisz_rezerwacje_zamknij)
        Me.ramka_rezerwacje.Controls.Add(Me.Ramka_gosc)
        Me.ramka_rezerwacje.Controls.Add(Me.Rezerwacja_od_dnia)
        Me.ramka_rezerwacje.Controls.Add(Me.Tabela_rezerwacje)
        Me.ramka_rezerwacje.Controls.Add(Me.Ramka_PIN)
        Me.ramka_rezerwacje.Location = New System.Drawing.Point(205, 170)
        Me.ramka_rezerwacje.Name = "ramka_rezerwacje"
        Me.ramka_rezerwacje.Size = New System.Drawing.Size(817, 592)
        Me.ramka_rezerwacje.TabIndex = 180
        Me.ramka_rezerwacje.TabStop = False
        Me.ramka_rezerwacje.Visible = False
        '
        'Klawisz_nastepna_rezerwacja
        '
        Me.Klawisz_nastepna_rezerwacja.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_nastepna_rezerwacja.Location = New System.Drawing.Point(425, 11)
        Me.Klawisz_nastepna_rezerwacja.Name = "Klawisz_nastepna_rezerwacja"
        Me.Klawisz_nastepna_rezerwacja.Size = New System.Drawing.Size(273, 30)
        Me.Klawisz_nastepna_rezerwacja.TabIndex = 301
        Me.Klawisz_nastepna_rezerwacja.Text = "Następna rezerwacja"
        Me.Klawisz_nastepna_rezerwacja.UseVisualStyleBackColor = False
        '
        'Klawisz_rezerwacje_zamknij
        '
        Me.Klawisz_rezerwacje_zamknij.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_rezerwacje_zamknij.Location = New System.Drawing.Point(140, 11)
        Me.Klawisz_rezerwacje_zamknij.Name = "Klawisz_rezerwacje_zamknij"
        Me.Klawisz_rezerwacje_zamknij.Size = New System.Drawing.Size(273, 30)
        Me.Klawisz_rezerwacje_zamknij.TabIndex = 274
        Me.Klawisz_rezerwacje_zamknij.Text = "Zamknij"
        Me.Klawisz_rezerwacje_zamknij.UseVisualStyleBackColor = False
        '
        'Ramka_gosc
        '
        Me.Ramka_gosc.Controls.Add(Me.cboDaty_pobytu)
        Me.Ramka_gosc.Controls.Add(Me.R_kod)
        Me.Ramka_gosc.Controls.Add(Me.Label4)
        Me.Ramka_gosc.Controls.Add(Me.Klawisz_rezerwacje_usun)
        Me.Ramka_gosc.Controls.Add(Me.R_gs)
        Me.Ramka_gosc.Controls.Add(Me.R_linia)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_LO)
        Me.Ramka_gosc.Controls.Add(Me.R_dni)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_HI)
        Me.Ramka_gosc.Controls.Add(Me.Label3)
        Me.Ramka_gosc.Controls.Add(Me.Klawisz_rezerwacje_zapisz)
        Me.Ramka_gosc.Controls.Add(Me.R_adres_HHI)
        Me.Ramka_gosc.Controls.Add(Me.R_data)
        Me.Ramka_gosc.Controls.Add(Me.R_lp_gosc)
        Me.Ramka_gosc.Controls.Add(Me.Label2)
        Me.Ramka_gosc.Controls.Add(Me.R_dokument)
        Me.Ramka_gosc.Controls.Add(Me.Label13)
        Me.Ramka_gosc.Controls.Add(Me.Label12)
        Me.Ramka_gosc.Controls.Add(Me.Napis_od_dnia)
        Me.Ramka_gosc.Controls.Add(Me.R_pokoj)
        Me.Ramka_gosc.Controls.Add(Me.R_numer)
        Me.Ramka_gosc.Controls.Add(Me.Label10)
        Me.Ramka_gosc.Controls.Add(Me.Label9)
        Me.Ramka_gosc.Controls.Add(Me.R_telefon)
        Me.Ramka_gosc.Controls.Add(Me.R_nip)
        Me.Ramka_gosc.Controls.Add(Me.Label8)
        Me.Ramka_gosc.Controls.Add(Me.R_firma)
        Me.Ramka_gosc.Controls.Add(Me.Label1)
        Me.Ramka_gosc.Controls.Add(Me.R_adres)
        Me.Ramka_gosc.Controls.Add(Me.R_miasto)
        Me.Ramka_gosc.Controls.Add(Me.Label5)
        Me.Ramka_gosc.Controls.Add(Me.R_nazwisko)
        Me.Ramka_gosc.Enabled = False
        Me.Ramka_gosc.Location = New System.Drawing.Point(6, 393)
        Me.Ramka_gosc.Name = "Ramka_gosc"
        Me.Ramka_gosc.Size = New System.Drawing.Size(491, 195)
        Me.Ramka_gosc.TabIndex = 273
        Me.Ramka_gosc.TabStop = False
        '
        'cboDaty_pobytu
        '
        Me.cboDaty_pobytu.FormattingEnabled = True
        Me.cboDaty_pobytu.Location = New System.Drawing.Point(377, 12)
        Me.cboDaty_pobytu.Name = "cboDaty_pobytu"
        Me.cboDaty_pobytu.Size = New System.Drawing.Size(103, 21)
        Me.cboDaty_pobytu.TabIndex = 311
        '
        'R_kod
        '
        Me.R_kod.Location = New System.Drawing.Point(64, 121)
        Me.R_kod.Name = "R_kod"
        Me.R_kod.Size = New System.Drawing.Size(94, 20)
        Me.R_kod.TabIndex = 274
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 277
        Me.Label4.Text = "kod  miasto"
        '
        'Klawisz_rezerwacje_usun
        '
        Me.Klawisz_rezerwacje_usun.Enabled = False
        Me.Klawisz_rezerwacje_usun.Location = New System.Drawing.Point(377, 79)
        Me.Klawisz_rezerwacje_usun.Name = "Klawisz_rezerwacje_usun"
        Me.Klawisz_rezerwacje_usun.Size = New System.Drawing.Size(100, 30)
        Me.Klawisz_rezerwacje_usun.TabIndex = 309
        Me.Klawisz_rezerwacje_usun.Text = "Usuń rezerwację"
        Me.Klawisz_rezerwacje_usun.UseVisualStyleBackColor = True
        '
        'R_gs
        '
        Me.R_gs.Location = New System.Drawing.Point(300, 34)
        Me.R_gs.Name = "R_gs"
        Me.R_gs.ReadOnly = True
        Me.R_gs.Size = New System.Drawing.Size(65, 20)
        Me.R_gs.TabIndex = 307
        Me.R_gs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_gs.Visible = False
        '
        'R_linia
        '
        Me.R_linia.Location = New System.Drawing.Point(247, 34)
        Me.R_linia.Name = "R_linia"
        Me.R_linia.ReadOnly = True
        Me.R_linia.Size = New System.Drawing.Size(51, 20)
        Me.R_linia.TabIndex = 306
        Me.R_linia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_linia.Visible = False
        '
        'R_adres_LO
        '
        Me.R_adres_LO.Location = New System.Drawing.Point(373, 163)
        Me.R_adres_LO.Name = "R_adres_LO"
        Me.R_adres_LO.Size = New System.Drawing.Size(55, 20)
        Me.R_adres_LO.TabIndex = 305
        Me.R_adres_LO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_LO.Visible = False
        '
        'R_dni
        '
        Me.R_dni.Location = New System.Drawing.Point(196, 12)
        Me.R_dni.Name = "R_dni"
        Me.R_dni.Size = New System.Drawing.Size(34, 20)
        Me.R_dni.TabIndex = 40
        Me.R_dni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_adres_HI
        '
        Me.R_adres_HI.Location = New System.Drawing.Point(373, 142)
        Me.R_adres_HI.Name = "R_adres_HI"
        Me.R_adres_HI.Size = New System.Drawing.Size(55, 20)
        Me.R_adres_HI.TabIndex = 304
        Me.R_adres_HI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_HI.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(176, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 271
        Me.Label3.Text = "dni"
        '
        'Klawisz_rezerwacje_zapisz
        '
        Me.Klawisz_rezerwacje_zapisz.Enabled = False
        Me.Klawisz_rezerwacje_zapisz.Location = New System.Drawing.Point(377, 46)
        Me.Klawisz_rezerwacje_zapisz.Name = "Klawisz_rezerwacje_zapisz"
        Me.Klawisz_rezerwacje_zapisz.Size = New System.Drawing.Size(100, 30)
        Me.Klawisz_rezerwacje_zapisz.TabIndex = 68
        Me.Klawisz_rezerwacje_zapisz.Text = "Zapisz rezerwację"
        Me.Klawisz_rezerwacje_zapisz.UseVisualStyleBackColor = True
        '
        'R_adres_HHI
        '
        Me.R_adres_HHI.Location = New System.Drawing.Point(373, 121)
        Me.R_adres_HHI.Name = "R_adres_HHI"
        Me.R_adres_HHI.Size = New System.Drawing.Size(55, 20)
        Me.R_adres_HHI.TabIndex = 303
        Me.R_adres_HHI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_adres_HHI.Visible = False
        '
        'R_data
        '
        Me.R_data.Location = New System.Drawing.Point(64, 11)
        Me.R_data.Name = "R_data"
        Me.R_data.ReadOnly = True
        Me.R_data.Size = New System.Drawing.Size(105, 20)
        Me.R_data.TabIndex = 302
        Me.R_data.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_lp_gosc
        '
        Me.R_lp_gosc.Location = New System.Drawing.Point(196, 34)
        Me.R_lp_gosc.Name = "R_lp_gosc"
        Me.R_lp_gosc.ReadOnly = True
        Me.R_lp_gosc.Size = New System.Drawing.Size(47, 20)
        Me.R_lp_gosc.TabIndex = 301
        Me.R_lp_gosc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.R_lp_gosc.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 299
        Me.Label2.Text = "dokument"
        '
        'R_dokument
        '
        Me.R_dokument.Location = New System.Drawing.Point(64, 78)
        Me.R_dokument.Name = "R_dokument"
        Me.R_dokument.Size = New System.Drawing.Size(301, 20)
        Me.R_dokument.TabIndex = 298
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(241, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 290
        Me.Label13.Text = "pokój"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 15)
        Me.Label12.TabIndex = 289
        Me.Label12.Text = "PIN"
        '
        'Napis_od_dnia
        '
        Me.Napis_od_dnia.AutoSize = True
        Me.Napis_od_dnia.Location = New System.Drawing.Point(4, 16)
        Me.Napis_od_dnia.Name = "Napis_od_dnia"
        Me.Napis_od_dnia.Size = New System.Drawing.Size(42, 13)
        Me.Napis_od_dnia.TabIndex = 266
        Me.Napis_od_dnia.Text = "od dnia"
        '
        'R_pokoj
        '
        Me.R_pokoj.Location = New System.Drawing.Point(287, 12)
        Me.R_pokoj.Name = "R_pokoj"
        Me.R_pokoj.ReadOnly = True
        Me.R_pokoj.Size = New System.Drawing.Size(78, 20)
        Me.R_pokoj.TabIndex = 288
        Me.R_pokoj.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_numer
        '
        Me.R_numer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.R_numer.Location = New System.Drawing.Point(64, 33)
        Me.R_numer.Name = "R_numer"
        Me.R_numer.ReadOnly = True
        Me.R_numer.Size = New System.Drawing.Size(105, 21)
        Me.R_numer.TabIndex = 285
        Me.R_numer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(152, 167)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 284
        Me.Label10.Text = "telefon"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 170)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 283
        Me.Label9.Text = "NIP"
        '
        'R_telefon
        '
        Me.R_telefon.Location = New System.Drawing.Point(193, 163)
        Me.R_telefon.Name = "R_telefon"
        Me.R_telefon.Size = New System.Drawing.Size(172, 20)
        Me.R_telefon.TabIndex = 282
        Me.R_telefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'R_nip
        '
        Me.R_nip.Location = New System.Drawing.Point(64, 163)
        Me.R_nip.Name = "R_nip"
        Me.R_nip.Size = New System.Drawing.Size(84, 20)
        Me.R_nip.TabIndex = 281
        Me.R_nip.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 280
        Me.Label8.Text = "firma"
        '
        'R_firma
        '
        Me.R_firma.Location = New System.Drawing.Point(64, 100)
        Me.R_firma.Name = "R_firma"
        Me.R_firma.Size = New System.Drawing.Size(301, 20)
        Me.R_firma.TabIndex = 279
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 278
        Me.Label1.Text = "adres"
        '
        'R_adres
        '
        Me.R_adres.Location = New System.Drawing.Point(64, 142)
        Me.R_adres.Name = "R_adres"
        Me.R_adres.Size = New System.Drawing.Size(301, 20)
        Me.R_adres.TabIndex = 276
        '
        'R_miasto
        '
        Me.R_miasto.Location = New System.Drawing.Point(163, 121)
        Me.R_miasto.Name = "R_miasto"
        Me.R_miasto.Size = New System.Drawing.Size(202, 20)
        Me.R_miasto.TabIndex = 275
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 272
        Me.Label5.Text = "nazwisko"
        '
        'R_nazwisko
        '
        Me.R_nazwisko.Location = New System.Drawing.Point(64, 56)
        Me.R_nazwisko.Name = "R_nazwisko"
        Me.R_nazwisko.Size = New System.Drawing.Size(301, 20)
        Me.R_nazwisko.TabIndex = 14
        '
        'Rezerwacja_od_dnia
        '
        Me.Rezerwacja_od_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Rezerwacja_od_dnia.Location = New System.Drawing.Point(8, 15)
        Me.Rezerwacja_od_dnia.Name = "Rezerwacja_od_dnia"
        Me.Rezerwacja_od_dnia.Size = New System.Drawing.Size(98, 20)
        Me.Rezerwacja_od_dnia.TabIndex = 270
        '
        'Tabela_rezerwacje
        '
        Me.Tabela_rezerwacje.AllowUserToAddRows = False
        Me.Tabela_rezerwacje.AllowUserToDeleteRows = False
        Me.Tabela_rezerwacje.AllowUserToResizeColumns = False
        Me.Tabela_rezerwacje.AllowUserToResizeRows = False
        Me.Tabela_rezerwacje.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_rezerwacje.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_rezerwacje.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.Tabela_rezerwacje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_rezerwacje.Enabled = False
        Me.Tabela_rezerwacje.Location = New System.Drawing.Point(6, 46)
        Me.Tabela_rezerwacje.MultiSelect = False
        Me.Tabela_rezerwacje.Name = "Tabela_rezerwacje"
        Me.Tabela_rezerwacje.ReadOnly = True
        Me.Tabela_rezerwacje.RowHeadersVisible = False
        Me.Tabela_rezerwacje.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_rezerwacje.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.Tabela_rezerwacje.RowTemplate.Height = 18
        Me.Tabela_rezerwacje.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_rezerwacje.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Tabela_rezerwacje.ShowCellToolTips = False
        Me.Tabela_rezerwacje.Size = New System.Drawing.Size(805, 346)
        Me.Tabela_rezerwacje.TabIndex = 263
        '
        'Ramka_PIN
        '
        Me.Ramka_PIN.Controls.Add(Me.Klawisz_PIN_wszystkie_dni)
        Me.Ramka_PIN.Controls.Add(Me.Tabela_Ogolne)
        Me.Ramka_PIN.Controls.Add(Me.Klawisz_wpisz_PIN)
        Me.Ramka_PIN.Controls.Add(Me.Klawisz_sprawdz_PIN)
        Me.Ramka_PIN.Controls.Add(Me.Klawisz_usun_PIN)
        Me.Ramka_PIN.Enabled = False
        Me.Ramka_PIN.Location = New System.Drawing.Point(503, 393)
        Me.Ramka_PIN.Name = "Ramka_PIN"
        Me.Ramka_PIN.Size = New System.Drawing.Size(307, 195)
        Me.Ramka_PIN.TabIndex = 300
        Me.Ramka_PIN.TabStop = False
        '
        'Klawisz_PIN_wszystkie_dni
        '
        Me.Klawisz_PIN_wszystkie_dni.Location = New System.Drawing.Point(5, 157)
        Me.Klawisz_PIN_wszystkie_dni.Name = "Klawisz_PIN_wszystkie_dni"
        Me.Klawisz_PIN_wszystkie_dni.Size = New System.Drawing.Size(90, 30)
        Me.Klawisz_PIN_wszystkie_dni.TabIndex = 297
        Me.Klawisz_PIN_wszystkie_dni.Text = "Wszystkie dni"
        Me.Klawisz_PIN_wszystkie_dni.UseVisualStyleBackColor = True
        '
        'Tabela_Ogolne
        '
        Me.Tabela_Ogolne.AllowUserToAddRows = False
        Me.Tabela_Ogolne.AllowUserToDeleteRows = False
        Me.Tabela_Ogolne.AllowUserToResizeColumns = False
        Me.Tabela_Ogolne.AllowUserToResizeRows = False
        Me.Tabela_Ogolne.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Ogolne.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Ogolne.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.Tabela_Ogolne.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Ogolne.ColumnHeadersVisible = False
        Me.Tabela_Ogolne.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.o_Pokoj, Me.o_Rodzaj, Me.o_Linia, Me.o_GS, Me.o_Typ_BR, Me.o_Rodzaj_BR, Me.o_Adres_BR, Me.o_Port_BR})
        Me.Tabela_Ogolne.Location = New System.Drawing.Point(100, 9)
        Me.Tabela_Ogolne.MultiSelect = False
        Me.Tabela_Ogolne.Name = "Tabela_Ogolne"
        Me.Tabela_Ogolne.RowHeadersVisible = False
        Me.Tabela_Ogolne.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Ogolne.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.Tabela_Ogolne.RowTemplate.Height = 18
        Me.Tabela_Ogolne.RowTemplate.ReadOnly = True
        Me.Tabela_Ogolne.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Ogolne.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Ogolne.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Ogolne.ShowCellToolTips = False
        Me.Tabela_Ogolne.Size = New System.Drawing.Size(207, 180)
        Me.Tabela_Ogolne.TabIndex = 275
        '
        'o_Pokoj
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.o_Pokoj.DefaultCellStyle = DataGridViewCellStyle7
        Me.o_Pokoj.HeaderText = "Przejście"
        Me.o_Pokoj.Name = "o_Pokoj"
        Me.o_Pokoj.Width = 200
        '
        'o_Rodzaj
        '
        Me.o_Rodzaj.HeaderText = "Rodz"
        Me.o_Rodzaj.Name = "o_Rodzaj"
        Me.o_Rodzaj.Width = 35
        '
        'o_Linia
        '
        Me.o_Linia.HeaderText = "Linia"
        Me.o_Linia.Name = "o_Linia"
        Me.o_Linia.Width = 50
        '
        'o_GS
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.o_GS.DefaultCellStyle = DataGridViewCellStyle8
        Me.o_GS.HeaderText = "GS"
        Me.o_GS.Name = "o_GS"
        Me.o_GS.Width = 50
        '
        'o_Typ_BR
        '
        Me.o_Typ_BR.HeaderText = "Typ_BR"
        Me.o_Typ_BR.Name = "o_Typ_BR"
        '
        'o_Rodzaj_BR
        '
        Me.o_Rodzaj_BR.HeaderText = "Rodzaj_BR"
        Me.o_Rodzaj_BR.Name = "o_Rodzaj_BR"
        '
        'o_Adres_BR
        '
        Me.o_Adres_BR.HeaderText = "Adres_BR"
        Me.o_Adres_BR.Name = "o_Adres_BR"
        '
        'o_Port_BR
        '
        Me.o_Port_BR.HeaderText = "Port_BR"
        Me.o_Port_BR.Name = "o_Port_BR"
        '
        'Klawisz_wpisz_PIN
        '
        Me.Klawisz_wpisz_PIN.Location = New System.Drawing.Point(5, 12)
        Me.Klawisz_wpisz_PIN.Name = "Klawisz_wpisz_PIN"
        Me.Klawisz_wpisz_PIN.Size = New System.Drawing.Size(90, 30)
        Me.Klawisz_wpisz_PIN.TabIndex = 292
        Me.Klawisz_wpisz_PIN.Text = "Wpisz PIN"
        Me.Klawisz_wpisz_PIN.UseVisualStyleBackColor = True
        '
        'Klawisz_sprawdz_PIN
        '
        Me.Klawisz_sprawdz_PIN.Location = New System.Drawing.Point(5, 46)
        Me.Klawisz_sprawdz_PIN.Name = "Klawisz_sprawdz_PIN"
        Me.Klawisz_sprawdz_PIN.Size = New System.Drawing.Size(90, 30)
        Me.Klawisz_sprawdz_PIN.TabIndex = 291
        Me.Klawisz_sprawdz_PIN.Text = "Sprawdź PIN"
        Me.Klawisz_sprawdz_PIN.UseVisualStyleBackColor = True
        '
        'Klawisz_usun_PIN
        '
        Me.Klawisz_usun_PIN.Location = New System.Drawing.Point(5, 79)
        Me.Klawisz_usun_PIN.Name = "Klawisz_usun_PIN"
        Me.Klawisz_usun_PIN.Size = New System.Drawing.Size(90, 30)
        Me.Klawisz_usun_PIN.TabIndex = 296
        Me.Klawisz_usun_PIN.Text = "Usuń PIN"
        Me.Klawisz_usun_PIN.UseVisualStyleBackColor = True
        '
        'Klawisz_temperatura
        '
        Me.Klawisz_temperatura.Location = New System.Drawing.Point(5, 19)
        Me.Klawisz_temperatura.Name = "Klawisz_temperatura"
        Me.Klawisz_temperatura.Size = New System.Drawing.Size(174, 30)
        Me.Klawisz_temperatura.TabIndex = 183
        Me.Klawisz_temperatura.Text = "Temperatura w pokoju"
        Me.Klawisz_temperatura.UseVisualStyleBackColor = True
        '
        'Wolny_Do
        '
        Me.Wolny_Do.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Wolny_Do.Location = New System.Drawing.Point(5, 60)
        Me.Wolny_Do.Name = "Wolny_Do"
        Me.Wolny_Do.Size = New System.Drawing.Size(87, 20)
        Me.Wolny_Do.TabIndex = 184
        '
        'Klawisz_wpisz_wolny
        '
        Me.Klawisz_wpisz_wolny.Location = New System.Drawing.Point(95, 54)
        Me.Klawisz_wpisz_wolny.Name = "Klawisz_wpisz_wolny"
        Me.Klawisz_wpisz_wolny.Size = New System.Drawing.Size(83, 30)
        Me.Klawisz_wpisz_wolny.TabIndex = 185
        Me.Klawisz_wpisz_wolny.Text = "Wpisz wolny"
        Me.Klawisz_wpisz_wolny.UseVisualStyleBackColor = True
        '
        'Klawisz_sprawdz_wolny
        '
        Me.Klawisz_sprawdz_wolny.Location = New System.Drawing.Point(4, 90)
        Me.Klawisz_sprawdz_wolny.Name = "Klawisz_sprawdz_wolny"
        Me.Klawisz_sprawdz_wolny.Size = New System.Drawing.Size(89, 30)
        Me.Klawisz_sprawdz_wolny.TabIndex = 186
        Me.Klawisz_sprawdz_wolny.Text = "Sprawdź wolny"
        Me.Klawisz_sprawdz_wolny.UseVisualStyleBackColor = True
        '
        'Klawisz_usun_wolny
        '
        Me.Klawisz_usun_wolny.Location = New System.Drawing.Point(95, 90)
        Me.Klawisz_usun_wolny.Name = "Klawisz_usun_wolny"
        Me.Klawisz_usun_wolny.Size = New System.Drawing.Size(83, 30)
        Me.Klawisz_usun_wolny.TabIndex = 187
        Me.Klawisz_usun_wolny.Text = "Usuń wolny"
        Me.Klawisz_usun_wolny.UseVisualStyleBackColor = True
        '
        'Ramka_wolne
        '
        Me.Ramka_wolne.Controls.Add(Me.Wolny_Do)
        Me.Ramka_wolne.Controls.Add(Me.Klawisz_usun_wolny)
        Me.Ramka_wolne.Controls.Add(Me.Klawisz_wpisz_wolny)
        Me.Ramka_wolne.Controls.Add(Me.Klawisz_sprawdz_wolny)
        Me.Ramka_wolne.Controls.Add(Me.Klawisz_temperatura)
        Me.Ramka_wolne.Location = New System.Drawing.Point(626, 45)
        Me.Ramka_wolne.Name = "Ramka_wolne"
        Me.Ramka_wolne.Size = New System.Drawing.Size(184, 127)
        Me.Ramka_wolne.TabIndex = 188
        Me.Ramka_wolne.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1084, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 312
        Me.Label11.Text = "doba hotelowa"
        Me.Label11.Visible = False
        '
        'Recepcja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1874, 866)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ramka_rezerwacje)
        Me.Controls.Add(Me.Tabela_Pokoje)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Klawisz_Zdarzenia)
        Me.Controls.Add(Me.Ramka_wolne)
        Me.Controls.Add(Me.Ramka_czytanie)
        Me.Controls.Add(Me.Tabela_Karty)
        Me.Controls.Add(Me.cboDoba)
        Me.Controls.Add(Me.txtNumKarty)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.Ramka_szukaj)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Recepcja"
        Me.Text = "Recepcja_165"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Tabela_Pokoje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ramka_szukaj.ResumeLayout(False)
        Me.Ramka_szukaj.PerformLayout()
        Me.Ramka_czytanie.ResumeLayout(False)
        Me.Ramka_czytanie.PerformLayout()
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_rezerwacje.ResumeLayout(False)
        Me.Ramka_gosc.ResumeLayout(False)
        Me.Ramka_gosc.PerformLayout()
        CType(Me.Tabela_rezerwacje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ramka_PIN.ResumeLayout(False)
        CType(Me.Tabela_Ogolne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ramka_wolne.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
