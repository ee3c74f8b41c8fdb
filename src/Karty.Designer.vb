Namespace Hotel
Partial Class Karty
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle192 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.NumKarty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ważna = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tabela_Karty = New System.Windows.Forms.DataGridView
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Ramka_szukaj = New System.Windows.Forms.GroupBox
        Me.Klawisz_Wyczysc = New System.Windows.Forms.Button
        Me.Klawisz_SprawdzeniePrzejscia = New System.Windows.Forms.Button
        Me.Klawisz_SprawdzenieKarty = New System.Windows.Forms.Button
        Me.Bezterminowa = New System.Windows.Forms.CheckBox
        Me.Klawisz_Usun_ze_wszystkich = New System.Windows.Forms.Button
        Me.Do_dnia = New System.Windows.Forms.DateTimePicker
        Me.Numer_pokoju = New System.Windows.Forms.TextBox
        Me.Nazwisko_goscia = New System.Windows.Forms.TextBox
        Me.Klawisz_Wpisz_karte = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Klawisz_Czytaj_i_Szukaj = New System.Windows.Forms.Button
        Me.Klawisz_Usun_karte = New System.Windows.Forms.Button
        Me.Klawisz_Sprawdz_karte = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox
        Me.Klawisz_Edycja = New System.Windows.Forms.Button
        Me.Klawisz_Nowa_pozycja = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Ramka_czytanie = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DoOdczytania = New System.Windows.Forms.TextBox
        Me.Odczytanych = New System.Windows.Forms.TextBox
        Me.txtRekord = New System.Windows.Forms.TextBox
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.Klawisz_Zdarzenia = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtKod = New System.Windows.Forms.TextBox
        Me.txtNumKarty = New System.Windows.Forms.TextBox
        Me.Ramka_Karta = New System.Windows.Forms.GroupBox
        Me.Karta_personelu = New System.Windows.Forms.RadioButton
        Me.Karta_goscia = New System.Windows.Forms.RadioButton
        Me.Label24 = New System.Windows.Forms.Label
        Me.edycjaNazwisko = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.Klawisz_Zrezygnuj = New System.Windows.Forms.Button
        Me.Klawisz_Czytaj = New System.Windows.Forms.Button
        Me.Klawisz_Zablokuj_niewazne = New System.Windows.Forms.Button
        Me.Ramka_edycja = New System.Windows.Forms.GroupBox
        Me.cboDoba = New System.Windows.Forms.ComboBox
        Me.Czas_tasmy = New System.Windows.Forms.Timer(Me.components)
        Me.Tabela_Pokoje = New System.Windows.Forms.DataGridView
        Me.Pokój = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rodzaj = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Typ_BR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Rodzaj_BR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Adres_BR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Port_BR = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Ramka_szukaj.SuspendLayout()
        Me.Fr_klawisze.SuspendLayout()
        Me.Ramka_czytanie.SuspendLayout()
        Me.Ramka_Karta.SuspendLayout()
        Me.Ramka_edycja.SuspendLayout()
        CType(Me.Tabela_Pokoje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumKarty
        '
        DataGridViewCellStyle192.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumKarty.DefaultCellStyle = DataGridViewCellStyle192
        Me.NumKarty.HeaderText = "NumKarty"
        Me.NumKarty.Name = "NumKarty"
        Me.NumKarty.ReadOnly = True
        Me.NumKarty.Width = 200
        '
        'Lp
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle6
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 50
        '
        'Nazwisko
        '
        Me.Nazwisko.HeaderText = "Nazwisko"
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Width = 210
        '
        'Typ
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Typ.DefaultCellStyle = DataGridViewCellStyle7
        Me.Typ.HeaderText = "Typ"
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        Me.Typ.Width = 30
        '
        'Ważna
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ważna.DefaultCellStyle = DataGridViewCellStyle8
        Me.Ważna.HeaderText = "Ważna"
        Me.Ważna.Name = "Ważna"
        Me.Ważna.ReadOnly = True
        '
        'Tabela_Karty
        '
        Me.Tabela_Karty.AllowUserToAddRows = False
        Me.Tabela_Karty.AllowUserToDeleteRows = False
        Me.Tabela_Karty.AllowUserToResizeColumns = False
        Me.Tabela_Karty.AllowUserToResizeRows = False
        Me.Tabela_Karty.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Karty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Karty.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.Tabela_Karty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Karty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Nazwisko, Me.Typ, Me.Ważna, Me.NumKarty})
        Me.Tabela_Karty.Location = New System.Drawing.Point(213, 170)
        Me.Tabela_Karty.MultiSelect = False
        Me.Tabela_Karty.Name = "Tabela_Karty"
        Me.Tabela_Karty.ReadOnly = True
        Me.Tabela_Karty.RowHeadersVisible = False
        Me.Tabela_Karty.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Karty.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.Tabela_Karty.RowTemplate.Height = 18
        Me.Tabela_Karty.RowTemplate.ReadOnly = True
        Me.Tabela_Karty.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Karty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Karty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Karty.ShowCellToolTips = False
        Me.Tabela_Karty.Size = New System.Drawing.Size(412, 589)
        Me.Tabela_Karty.TabIndex = 157
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(2, 152)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(623, 13)
        Me.Tasma.TabIndex = 158
        '
        'Ramka_szukaj
        '
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Wyczysc)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_SprawdzeniePrzejscia)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_SprawdzenieKarty)
        Me.Ramka_szukaj.Controls.Add(Me.Bezterminowa)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Usun_ze_wszystkich)
        Me.Ramka_szukaj.Controls.Add(Me.Do_dnia)
        Me.Ramka_szukaj.Controls.Add(Me.Numer_pokoju)
        Me.Ramka_szukaj.Controls.Add(Me.Nazwisko_goscia)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Wpisz_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Label3)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Czytaj_i_Szukaj)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Usun_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Klawisz_Sprawdz_karte)
        Me.Ramka_szukaj.Controls.Add(Me.Label2)
        Me.Ramka_szukaj.Controls.Add(Me.Label1)
        Me.Ramka_szukaj.Location = New System.Drawing.Point(2, -2)
        Me.Ramka_szukaj.Name = "Ramka_szukaj"
        Me.Ramka_szukaj.Size = New System.Drawing.Size(623, 151)
        Me.Ramka_szukaj.TabIndex = 156
        Me.Ramka_szukaj.TabStop = False
        '
        'Klawisz_Wyczysc
        '
        Me.Klawisz_Wyczysc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_Wyczysc.Location = New System.Drawing.Point(134, 47)
        Me.Klawisz_Wyczysc.Name = "Klawisz_Wyczysc"
        Me.Klawisz_Wyczysc.Size = New System.Drawing.Size(77, 30)
        Me.Klawisz_Wyczysc.TabIndex = 176
        Me.Klawisz_Wyczysc.Text = "Wyczyść"
        Me.Klawisz_Wyczysc.UseVisualStyleBackColor = False
        '
        'Klawisz_SprawdzeniePrzejscia
        '
        Me.Klawisz_SprawdzeniePrzejscia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Klawisz_SprawdzeniePrzejscia.Location = New System.Drawing.Point(10, 118)
        Me.Klawisz_SprawdzeniePrzejscia.Name = "Klawisz_SprawdzeniePrzejscia"
        Me.Klawisz_SprawdzeniePrzejscia.Size = New System.Drawing.Size(201, 29)
        Me.Klawisz_SprawdzeniePrzejscia.TabIndex = 175
        Me.Klawisz_SprawdzeniePrzejscia.Text = "Sprawdzenie przejścia - pokaż karty"
        Me.Klawisz_SprawdzeniePrzejscia.UseVisualStyleBackColor = True
        '
        'Klawisz_SprawdzenieKarty
        '
        Me.Klawisz_SprawdzenieKarty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Klawisz_SprawdzenieKarty.Location = New System.Drawing.Point(9, 83)
        Me.Klawisz_SprawdzenieKarty.Name = "Klawisz_SprawdzenieKarty"
        Me.Klawisz_SprawdzenieKarty.Size = New System.Drawing.Size(202, 29)
        Me.Klawisz_SprawdzenieKarty.TabIndex = 155
        Me.Klawisz_SprawdzenieKarty.Text = "Sprawdzenie karty - pokaż przejścia"
        Me.Klawisz_SprawdzenieKarty.UseVisualStyleBackColor = True
        '
        'Bezterminowa
        '
        Me.Bezterminowa.AutoSize = True
        Me.Bezterminowa.Checked = True
        Me.Bezterminowa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Bezterminowa.Location = New System.Drawing.Point(485, 38)
        Me.Bezterminowa.Name = "Bezterminowa"
        Me.Bezterminowa.Size = New System.Drawing.Size(128, 17)
        Me.Bezterminowa.TabIndex = 153
        Me.Bezterminowa.Text = "Ważna bezterminowo"
        Me.Bezterminowa.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun_ze_wszystkich
        '
        Me.Klawisz_Usun_ze_wszystkich.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_Usun_ze_wszystkich.Location = New System.Drawing.Point(463, 82)
        Me.Klawisz_Usun_ze_wszystkich.Name = "Klawisz_Usun_ze_wszystkich"
        Me.Klawisz_Usun_ze_wszystkich.Size = New System.Drawing.Size(154, 30)
        Me.Klawisz_Usun_ze_wszystkich.TabIndex = 174
        Me.Klawisz_Usun_ze_wszystkich.Text = "Usuń ze wszystkich przejść"
        Me.Klawisz_Usun_ze_wszystkich.UseVisualStyleBackColor = False
        '
        'Do_dnia
        '
        Me.Do_dnia.Enabled = False
        Me.Do_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Do_dnia.Location = New System.Drawing.Point(485, 56)
        Me.Do_dnia.Name = "Do_dnia"
        Me.Do_dnia.Size = New System.Drawing.Size(132, 20)
        Me.Do_dnia.TabIndex = 173
        '
        'Numer_pokoju
        '
        Me.Numer_pokoju.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Numer_pokoju.Location = New System.Drawing.Point(463, 13)
        Me.Numer_pokoju.Name = "Numer_pokoju"
        Me.Numer_pokoju.ReadOnly = True
        Me.Numer_pokoju.Size = New System.Drawing.Size(154, 23)
        Me.Numer_pokoju.TabIndex = 69
        Me.Numer_pokoju.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Nazwisko_goscia
        '
        Me.Nazwisko_goscia.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Nazwisko_goscia.Location = New System.Drawing.Point(134, 13)
        Me.Nazwisko_goscia.Name = "Nazwisko_goscia"
        Me.Nazwisko_goscia.ReadOnly = True
        Me.Nazwisko_goscia.Size = New System.Drawing.Size(303, 23)
        Me.Nazwisko_goscia.TabIndex = 68
        '
        'Klawisz_Wpisz_karte
        '
        Me.Klawisz_Wpisz_karte.Location = New System.Drawing.Point(239, 47)
        Me.Klawisz_Wpisz_karte.Name = "Klawisz_Wpisz_karte"
        Me.Klawisz_Wpisz_karte.Size = New System.Drawing.Size(198, 30)
        Me.Klawisz_Wpisz_karte.TabIndex = 67
        Me.Klawisz_Wpisz_karte.Text = "Wpisz kartę"
        Me.Klawisz_Wpisz_karte.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "F3 - karty personelu"
        '
        'Klawisz_Czytaj_i_Szukaj
        '
        Me.Klawisz_Czytaj_i_Szukaj.Location = New System.Drawing.Point(463, 117)
        Me.Klawisz_Czytaj_i_Szukaj.Name = "Klawisz_Czytaj_i_Szukaj"
        Me.Klawisz_Czytaj_i_Szukaj.Size = New System.Drawing.Size(154, 30)
        Me.Klawisz_Czytaj_i_Szukaj.TabIndex = 66
        Me.Klawisz_Czytaj_i_Szukaj.Text = "Czytaj i szukaj"
        Me.Klawisz_Czytaj_i_Szukaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun_karte
        '
        Me.Klawisz_Usun_karte.Location = New System.Drawing.Point(239, 83)
        Me.Klawisz_Usun_karte.Name = "Klawisz_Usun_karte"
        Me.Klawisz_Usun_karte.Size = New System.Drawing.Size(198, 30)
        Me.Klawisz_Usun_karte.TabIndex = 19
        Me.Klawisz_Usun_karte.Text = "Usuń kartę"
        Me.Klawisz_Usun_karte.UseVisualStyleBackColor = True
        '
        'Klawisz_Sprawdz_karte
        '
        Me.Klawisz_Sprawdz_karte.Location = New System.Drawing.Point(239, 117)
        Me.Klawisz_Sprawdz_karte.Name = "Klawisz_Sprawdz_karte"
        Me.Klawisz_Sprawdz_karte.Size = New System.Drawing.Size(198, 30)
        Me.Klawisz_Sprawdz_karte.TabIndex = 20
        Me.Klawisz_Sprawdz_karte.Text = "Sprawdź kartę"
        Me.Klawisz_Sprawdz_karte.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "F2 - karty gościa"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "F1 - wszystkie karty"
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Edycja)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Nowa_pozycja)
        Me.Fr_klawisze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Fr_klawisze.Location = New System.Drawing.Point(629, 3)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(265, 46)
        Me.Fr_klawisze.TabIndex = 155
        Me.Fr_klawisze.TabStop = False
        '
        'Klawisz_Edycja
        '
        Me.Klawisz_Edycja.Location = New System.Drawing.Point(135, 10)
        Me.Klawisz_Edycja.Name = "Klawisz_Edycja"
        Me.Klawisz_Edycja.Size = New System.Drawing.Size(121, 30)
        Me.Klawisz_Edycja.TabIndex = 26
        Me.Klawisz_Edycja.Text = "Zmiana"
        Me.Klawisz_Edycja.UseVisualStyleBackColor = True
        '
        'Klawisz_Nowa_pozycja
        '
        Me.Klawisz_Nowa_pozycja.Location = New System.Drawing.Point(6, 10)
        Me.Klawisz_Nowa_pozycja.Name = "Klawisz_Nowa_pozycja"
        Me.Klawisz_Nowa_pozycja.Size = New System.Drawing.Size(121, 30)
        Me.Klawisz_Nowa_pozycja.TabIndex = 18
        Me.Klawisz_Nowa_pozycja.Text = "Nowa pozycja"
        Me.Klawisz_Nowa_pozycja.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(898, 12)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(118, 30)
        Me.Klawisz_Koniec.TabIndex = 74
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Ramka_czytanie
        '
        Me.Ramka_czytanie.Controls.Add(Me.Label7)
        Me.Ramka_czytanie.Controls.Add(Me.Label4)
        Me.Ramka_czytanie.Controls.Add(Me.Label6)
        Me.Ramka_czytanie.Controls.Add(Me.DoOdczytania)
        Me.Ramka_czytanie.Controls.Add(Me.Odczytanych)
        Me.Ramka_czytanie.Controls.Add(Me.txtRekord)
        Me.Ramka_czytanie.Location = New System.Drawing.Point(631, 189)
        Me.Ramka_czytanie.Name = "Ramka_czytanie"
        Me.Ramka_czytanie.Size = New System.Drawing.Size(385, 103)
        Me.Ramka_czytanie.TabIndex = 165
        Me.Ramka_czytanie.TabStop = False
        Me.Ramka_czytanie.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(216, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 23)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "Proszę czekać"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(74, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "Odczytanych"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(74, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "Ilość zdarzeń"
        '
        'DoOdczytania
        '
        Me.DoOdczytania.Location = New System.Drawing.Point(6, 70)
        Me.DoOdczytania.Name = "DoOdczytania"
        Me.DoOdczytania.ReadOnly = True
        Me.DoOdczytania.Size = New System.Drawing.Size(62, 20)
        Me.DoOdczytania.TabIndex = 79
        Me.DoOdczytania.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Odczytanych
        '
        Me.Odczytanych.Location = New System.Drawing.Point(6, 44)
        Me.Odczytanych.MaxLength = 5
        Me.Odczytanych.Name = "Odczytanych"
        Me.Odczytanych.ReadOnly = True
        Me.Odczytanych.Size = New System.Drawing.Size(62, 20)
        Me.Odczytanych.TabIndex = 78
        Me.Odczytanych.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRekord
        '
        Me.txtRekord.Location = New System.Drawing.Point(6, 18)
        Me.txtRekord.Name = "txtRekord"
        Me.txtRekord.ReadOnly = True
        Me.txtRekord.Size = New System.Drawing.Size(369, 20)
        Me.txtRekord.TabIndex = 77
        '
        'Timer_otwieranie_formy
        '
        '
        'Klawisz_Zdarzenia
        '
        Me.Klawisz_Zdarzenia.Location = New System.Drawing.Point(630, 157)
        Me.Klawisz_Zdarzenia.Name = "Klawisz_Zdarzenia"
        Me.Klawisz_Zdarzenia.Size = New System.Drawing.Size(191, 30)
        Me.Klawisz_Zdarzenia.TabIndex = 164
        Me.Klawisz_Zdarzenia.Text = "Zdarzenia"
        Me.Klawisz_Zdarzenia.UseVisualStyleBackColor = True
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 161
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
        Me.Pionowa1.TabIndex = 163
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
        Me.Button1.TabIndex = 162
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'txtKod
        '
        Me.txtKod.Enabled = False
        Me.txtKod.Location = New System.Drawing.Point(278, 42)
        Me.txtKod.Name = "txtKod"
        Me.txtKod.ReadOnly = True
        Me.txtKod.Size = New System.Drawing.Size(103, 20)
        Me.txtKod.TabIndex = 40
        Me.txtKod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNumKarty
        '
        Me.txtNumKarty.Enabled = False
        Me.txtNumKarty.Location = New System.Drawing.Point(278, 12)
        Me.txtNumKarty.MaxLength = 14
        Me.txtNumKarty.Name = "txtNumKarty"
        Me.txtNumKarty.ReadOnly = True
        Me.txtNumKarty.Size = New System.Drawing.Size(103, 20)
        Me.txtNumKarty.TabIndex = 38
        Me.txtNumKarty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Ramka_Karta
        '
        Me.Ramka_Karta.Controls.Add(Me.Karta_personelu)
        Me.Ramka_Karta.Controls.Add(Me.Karta_goscia)
        Me.Ramka_Karta.Controls.Add(Me.Label24)
        Me.Ramka_Karta.Enabled = False
        Me.Ramka_Karta.Location = New System.Drawing.Point(6, 34)
        Me.Ramka_Karta.Name = "Ramka_Karta"
        Me.Ramka_Karta.Size = New System.Drawing.Size(266, 30)
        Me.Ramka_Karta.TabIndex = 2
        Me.Ramka_Karta.TabStop = False
        '
        'Karta_personelu
        '
        Me.Karta_personelu.AutoSize = True
        Me.Karta_personelu.Location = New System.Drawing.Point(179, 8)
        Me.Karta_personelu.Name = "Karta_personelu"
        Me.Karta_personelu.Size = New System.Drawing.Size(71, 17)
        Me.Karta_personelu.TabIndex = 58
        Me.Karta_personelu.TabStop = True
        Me.Karta_personelu.Text = "personelu"
        Me.Karta_personelu.UseVisualStyleBackColor = True
        '
        'Karta_goscia
        '
        Me.Karta_goscia.AutoSize = True
        Me.Karta_goscia.Location = New System.Drawing.Point(88, 8)
        Me.Karta_goscia.Name = "Karta_goscia"
        Me.Karta_goscia.Size = New System.Drawing.Size(56, 17)
        Me.Karta_goscia.TabIndex = 57
        Me.Karta_goscia.TabStop = True
        Me.Karta_goscia.Text = "gościa"
        Me.Karta_goscia.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 54
        Me.Label24.Text = "Karta:"
        '
        'edycjaNazwisko
        '
        Me.edycjaNazwisko.Enabled = False
        Me.edycjaNazwisko.Location = New System.Drawing.Point(6, 12)
        Me.edycjaNazwisko.Name = "edycjaNazwisko"
        Me.edycjaNazwisko.ReadOnly = True
        Me.edycjaNazwisko.Size = New System.Drawing.Size(266, 20)
        Me.edycjaNazwisko.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(297, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 86
        Me.Label8.Text = "Doba hotelowa:"
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Enabled = False
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(193, 73)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(90, 27)
        Me.Klawisz_Zapisz.TabIndex = 68
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Klawisz_Zrezygnuj
        '
        Me.Klawisz_Zrezygnuj.Enabled = False
        Me.Klawisz_Zrezygnuj.Location = New System.Drawing.Point(100, 73)
        Me.Klawisz_Zrezygnuj.Name = "Klawisz_Zrezygnuj"
        Me.Klawisz_Zrezygnuj.Size = New System.Drawing.Size(90, 27)
        Me.Klawisz_Zrezygnuj.TabIndex = 67
        Me.Klawisz_Zrezygnuj.Text = "Zrezygnuj"
        Me.Klawisz_Zrezygnuj.UseVisualStyleBackColor = True
        '
        'Klawisz_Czytaj
        '
        Me.Klawisz_Czytaj.Enabled = False
        Me.Klawisz_Czytaj.Location = New System.Drawing.Point(6, 73)
        Me.Klawisz_Czytaj.Name = "Klawisz_Czytaj"
        Me.Klawisz_Czytaj.Size = New System.Drawing.Size(90, 27)
        Me.Klawisz_Czytaj.TabIndex = 63
        Me.Klawisz_Czytaj.Text = "Czytaj"
        Me.Klawisz_Czytaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Zablokuj_niewazne
        '
        Me.Klawisz_Zablokuj_niewazne.Location = New System.Drawing.Point(826, 158)
        Me.Klawisz_Zablokuj_niewazne.Name = "Klawisz_Zablokuj_niewazne"
        Me.Klawisz_Zablokuj_niewazne.Size = New System.Drawing.Size(190, 29)
        Me.Klawisz_Zablokuj_niewazne.TabIndex = 166
        Me.Klawisz_Zablokuj_niewazne.Text = "Zablokuj nieważne karty"
        Me.Klawisz_Zablokuj_niewazne.UseVisualStyleBackColor = True
        '
        'Ramka_edycja
        '
        Me.Ramka_edycja.Controls.Add(Me.cboDoba)
        Me.Ramka_edycja.Controls.Add(Me.Label8)
        Me.Ramka_edycja.Controls.Add(Me.Klawisz_Zapisz)
        Me.Ramka_edycja.Controls.Add(Me.Klawisz_Zrezygnuj)
        Me.Ramka_edycja.Controls.Add(Me.Klawisz_Czytaj)
        Me.Ramka_edycja.Controls.Add(Me.txtNumKarty)
        Me.Ramka_edycja.Controls.Add(Me.edycjaNazwisko)
        Me.Ramka_edycja.Controls.Add(Me.txtKod)
        Me.Ramka_edycja.Controls.Add(Me.Ramka_Karta)
        Me.Ramka_edycja.Location = New System.Drawing.Point(631, 45)
        Me.Ramka_edycja.Name = "Ramka_edycja"
        Me.Ramka_edycja.Size = New System.Drawing.Size(387, 110)
        Me.Ramka_edycja.TabIndex = 159
        Me.Ramka_edycja.TabStop = False
        '
        'cboDoba
        '
        Me.cboDoba.Enabled = False
        Me.cboDoba.FormattingEnabled = True
        Me.cboDoba.Location = New System.Drawing.Point(320, 80)
        Me.cboDoba.Name = "cboDoba"
        Me.cboDoba.Size = New System.Drawing.Size(55, 21)
        Me.cboDoba.TabIndex = 156
        '
        'Czas_tasmy
        '
        Me.Czas_tasmy.Interval = 1000
        '
        'Tabela_Pokoje
        '
        Me.Tabela_Pokoje.AllowUserToAddRows = False
        Me.Tabela_Pokoje.AllowUserToDeleteRows = False
        Me.Tabela_Pokoje.AllowUserToResizeColumns = False
        Me.Tabela_Pokoje.AllowUserToResizeRows = False
        Me.Tabela_Pokoje.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Pokoje.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Pokoje.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.Tabela_Pokoje.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Pokoje.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Pokój, Me.Rodzaj, Me.Linia, Me.GS, Me.Typ_BR, Me.Rodzaj_BR, Me.Adres_BR, Me.Port_BR})
        Me.Tabela_Pokoje.Location = New System.Drawing.Point(2, 171)
        Me.Tabela_Pokoje.MultiSelect = False
        Me.Tabela_Pokoje.Name = "Tabela_Pokoje"
        Me.Tabela_Pokoje.ReadOnly = True
        Me.Tabela_Pokoje.RowHeadersVisible = False
        Me.Tabela_Pokoje.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.Tabela_Pokoje.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Tabela_Pokoje.RowTemplate.Height = 18
        Me.Tabela_Pokoje.RowTemplate.ReadOnly = True
        Me.Tabela_Pokoje.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Pokoje.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Pokoje.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Pokoje.ShowCellToolTips = False
        Me.Tabela_Pokoje.Size = New System.Drawing.Size(205, 588)
        Me.Tabela_Pokoje.TabIndex = 251
        '
        'Pokój
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Pokój.DefaultCellStyle = DataGridViewCellStyle2
        Me.Pokój.HeaderText = "Pokój"
        Me.Pokój.Name = "Pokój"
        Me.Pokój.ReadOnly = True
        Me.Pokój.Width = 200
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.GS.DefaultCellStyle = DataGridViewCellStyle3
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
        'Karty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1428, 857)
        Me.Controls.Add(Me.Tabela_Pokoje)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Tabela_Karty)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Ramka_szukaj)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.Ramka_czytanie)
        Me.Controls.Add(Me.Klawisz_Zdarzenia)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Klawisz_Zablokuj_niewazne)
        Me.Controls.Add(Me.Ramka_edycja)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Karty"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Tabela_Karty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Ramka_szukaj.ResumeLayout(False)
        Me.Ramka_szukaj.PerformLayout()
        Me.Fr_klawisze.ResumeLayout(False)
        Me.Ramka_czytanie.ResumeLayout(False)
        Me.Ramka_czytanie.PerformLayout()
        Me.Ramka_Karta.ResumeLayout(False)
        Me.Ramka_Karta.PerformLayout()
        Me.Ramka_edycja.ResumeLayout(False)
        Me.Ramka_edycja.PerformLayout()
        CType(Me.Tabela_Pokoje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
