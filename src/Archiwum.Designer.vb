Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Archiwum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Archiwum))
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Fr_do_dnia = New System.Windows.Forms.GroupBox()
        Me.Do_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Rez2R = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rez1R = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MlodR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.N100R = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.N50R = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NNR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NUR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZnR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZpoR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UbR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UwychR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UmR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UwR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dyżur = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nadliczb = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nocne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dodatk = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Niedz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FaktGodz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FaktDni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NormGodz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NormDni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Mies = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.TabelaRp = New System.Windows.Forms.DataGridView()
        Me.Klawisz_Szukaj = New System.Windows.Forms.Button()
        Me.txtNumer_pokoju = New System.Windows.Forms.TextBox()
        Me.Fr_pokój = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNumer_karty = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Fr_od_dnia = New System.Windows.Forms.GroupBox()
        Me.Od_dnia = New System.Windows.Forms.DateTimePicker()
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Karta_PIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kontroler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sterownik = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fr_do_dnia.SuspendLayout()
        CType(Me.TabelaRp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Fr_pokój.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Fr_od_dnia.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 157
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
        Me.Button1.TabIndex = 156
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 155
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(170, 14)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Koniec.TabIndex = 166
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Fr_do_dnia
        '
        Me.Fr_do_dnia.Controls.Add(Me.Do_dnia)
        Me.Fr_do_dnia.Location = New System.Drawing.Point(194, 3)
        Me.Fr_do_dnia.Name = "Fr_do_dnia"
        Me.Fr_do_dnia.Size = New System.Drawing.Size(183, 41)
        Me.Fr_do_dnia.TabIndex = 179
        Me.Fr_do_dnia.TabStop = False
        Me.Fr_do_dnia.Text = "Do dnia"
        '
        'Do_dnia
        '
        Me.Do_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Do_dnia.Location = New System.Drawing.Point(44, 15)
        Me.Do_dnia.Name = "Do_dnia"
        Me.Do_dnia.Size = New System.Drawing.Size(133, 20)
        Me.Do_dnia.TabIndex = 172
        '
        'Rez2R
        '
        Me.Rez2R.HeaderText = "**)"
        Me.Rez2R.Name = "Rez2R"
        Me.Rez2R.ReadOnly = True
        Me.Rez2R.Width = 40
        '
        'Rez1R
        '
        Me.Rez1R.HeaderText = "**)"
        Me.Rez1R.Name = "Rez1R"
        Me.Rez1R.ReadOnly = True
        Me.Rez1R.Width = 40
        '
        'MlodR
        '
        Me.MlodR.HeaderText = "Mlod"
        Me.MlodR.Name = "MlodR"
        Me.MlodR.ReadOnly = True
        Me.MlodR.Width = 40
        '
        'N100R
        '
        Me.N100R.HeaderText = "100%"
        Me.N100R.Name = "N100R"
        Me.N100R.ReadOnly = True
        Me.N100R.Width = 40
        '
        'N50R
        '
        Me.N50R.HeaderText = "50%"
        Me.N50R.Name = "N50R"
        Me.N50R.ReadOnly = True
        Me.N50R.Width = 40
        '
        'DR
        '
        Me.DR.HeaderText = "D"
        Me.DR.Name = "DR"
        Me.DR.ReadOnly = True
        Me.DR.Width = 40
        '
        'NNR
        '
        Me.NNR.HeaderText = "NN"
        Me.NNR.Name = "NNR"
        Me.NNR.ReadOnly = True
        Me.NNR.Width = 40
        '
        'NUR
        '
        Me.NUR.HeaderText = "NU"
        Me.NUR.Name = "NUR"
        Me.NUR.ReadOnly = True
        Me.NUR.Width = 40
        '
        'OpR
        '
        Me.OpR.HeaderText = "Op"
        Me.OpR.Name = "OpR"
        Me.OpR.ReadOnly = True
        Me.OpR.Width = 40
        '
        'ChR
        '
        Me.ChR.HeaderText = "Ch"
        Me.ChR.Name = "ChR"
        Me.ChR.ReadOnly = True
        Me.ChR.Width = 40
        '
        'ZnR
        '
        Me.ZnR.HeaderText = "Zn"
        Me.ZnR.Name = "ZnR"
        Me.ZnR.ReadOnly = True
        Me.ZnR.Width = 40
        '
        'ZpoR
        '
        Me.ZpoR.HeaderText = "Zpo"
        Me.ZpoR.Name = "ZpoR"
        Me.ZpoR.ReadOnly = True
        Me.ZpoR.Width = 40
        '
        'UbR
        '
        Me.UbR.HeaderText = "Ub"
        Me.UbR.Name = "UbR"
        Me.UbR.ReadOnly = True
        Me.UbR.Width = 40
        '
        'UwychR
        '
        Me.UwychR.HeaderText = "Uwych"
        Me.UwychR.Name = "UwychR"
        Me.UwychR.ReadOnly = True
        Me.UwychR.Width = 40
        '
        'UmR
        '
        Me.UmR.HeaderText = "Um"
        Me.UmR.Name = "UmR"
        Me.UmR.ReadOnly = True
        Me.UmR.Width = 40
        '
        'UwR
        '
        Me.UwR.HeaderText = "Uw"
        Me.UwR.Name = "UwR"
        Me.UwR.ReadOnly = True
        Me.UwR.Width = 40
        '
        'Dyżur
        '
        Me.Dyżur.HeaderText = "Dyżur"
        Me.Dyżur.Name = "Dyżur"
        Me.Dyżur.ReadOnly = True
        Me.Dyżur.Width = 30
        '
        'Nadliczb
        '
        Me.Nadliczb.HeaderText = "Nadliczb"
        Me.Nadliczb.Name = "Nadliczb"
        Me.Nadliczb.ReadOnly = True
        Me.Nadliczb.Width = 30
        '
        'Nocne
        '
        Me.Nocne.HeaderText = "Nocne"
        Me.Nocne.Name = "Nocne"
        Me.Nocne.ReadOnly = True
        Me.Nocne.Width = 30
        '
        'Dodatk
        '
        Me.Dodatk.HeaderText = "Dodatk"
        Me.Dodatk.Name = "Dodatk"
        Me.Dodatk.ReadOnly = True
        Me.Dodatk.Width = 30
        '
        'Niedz
        '
        Me.Niedz.HeaderText = "Niedz"
        Me.Niedz.Name = "Niedz"
        Me.Niedz.ReadOnly = True
        Me.Niedz.Width = 30
        '
        'FaktGodz
        '
        Me.FaktGodz.HeaderText = "Fakt G"
        Me.FaktGodz.Name = "FaktGodz"
        Me.FaktGodz.ReadOnly = True
        Me.FaktGodz.Width = 30
        '
        'FaktDni
        '
        Me.FaktDni.HeaderText = "Fakt D"
        Me.FaktDni.Name = "FaktDni"
        Me.FaktDni.ReadOnly = True
        Me.FaktDni.Width = 30
        '
        'NormGodz
        '
        Me.NormGodz.HeaderText = "Norm G"
        Me.NormGodz.Name = "NormGodz"
        Me.NormGodz.ReadOnly = True
        Me.NormGodz.Width = 30
        '
        'NormDni
        '
        Me.NormDni.HeaderText = "Norm D"
        Me.NormDni.Name = "NormDni"
        Me.NormDni.ReadOnly = True
        Me.NormDni.Width = 30
        '
        'Mies
        '
        Me.Mies.HeaderText = "Mies"
        Me.Mies.Name = "Mies"
        Me.Mies.ReadOnly = True
        Me.Mies.Width = 30
        '
        'Tasma
        '
        Me.Tasma.Location = New System.Drawing.Point(4, 50)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(700, 13)
        Me.Tasma.TabIndex = 7
        '
        'TabelaRp
        '
        Me.TabelaRp.AllowUserToAddRows = False
        Me.TabelaRp.AllowUserToDeleteRows = False
        Me.TabelaRp.AllowUserToResizeColumns = False
        Me.TabelaRp.AllowUserToResizeRows = False
        Me.TabelaRp.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaRp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaRp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaRp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaRp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Karta_PIN, Me.Data, Me.Godzina, Me.Kontroler, Me.Sterownik})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaRp.DefaultCellStyle = DataGridViewCellStyle13
        Me.TabelaRp.Location = New System.Drawing.Point(4, 69)
        Me.TabelaRp.MultiSelect = False
        Me.TabelaRp.Name = "TabelaRp"
        Me.TabelaRp.ReadOnly = True
        Me.TabelaRp.RowHeadersVisible = False
        Me.TabelaRp.RowTemplate.Height = 18
        Me.TabelaRp.RowTemplate.ReadOnly = True
        Me.TabelaRp.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaRp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaRp.ShowCellErrors = False
        Me.TabelaRp.ShowCellToolTips = False
        Me.TabelaRp.ShowEditingIcon = False
        Me.TabelaRp.ShowRowErrors = False
        Me.TabelaRp.Size = New System.Drawing.Size(700, 690)
        Me.TabelaRp.TabIndex = 181
        '
        'Klawisz_Szukaj
        '
        Me.Klawisz_Szukaj.Location = New System.Drawing.Point(6, 14)
        Me.Klawisz_Szukaj.Name = "Klawisz_Szukaj"
        Me.Klawisz_Szukaj.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Szukaj.TabIndex = 182
        Me.Klawisz_Szukaj.Text = "Szukaj"
        Me.Klawisz_Szukaj.UseVisualStyleBackColor = True
        '
        'txtNumer_pokoju
        '
        Me.txtNumer_pokoju.Location = New System.Drawing.Point(13, 15)
        Me.txtNumer_pokoju.Name = "txtNumer_pokoju"
        Me.txtNumer_pokoju.Size = New System.Drawing.Size(138, 20)
        Me.txtNumer_pokoju.TabIndex = 183
        Me.txtNumer_pokoju.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Fr_pokój
        '
        Me.Fr_pokój.Controls.Add(Me.txtNumer_pokoju)
        Me.Fr_pokój.Location = New System.Drawing.Point(383, 3)
        Me.Fr_pokój.Name = "Fr_pokój"
        Me.Fr_pokój.Size = New System.Drawing.Size(165, 41)
        Me.Fr_pokój.TabIndex = 184
        Me.Fr_pokój.TabStop = False
        Me.Fr_pokój.Text = "Numer pokoju"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNumer_karty)
        Me.GroupBox1.Location = New System.Drawing.Point(554, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 41)
        Me.GroupBox1.TabIndex = 185
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Numer karty"
        '
        'txtNumer_karty
        '
        Me.txtNumer_karty.Location = New System.Drawing.Point(6, 15)
        Me.txtNumer_karty.MaxLength = 14
        Me.txtNumer_karty.Name = "txtNumer_karty"
        Me.txtNumer_karty.Size = New System.Drawing.Size(138, 20)
        Me.txtNumer_karty.TabIndex = 183
        Me.txtNumer_karty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Klawisz_Szukaj)
        Me.GroupBox2.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox2.Location = New System.Drawing.Point(710, -2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(306, 57)
        Me.GroupBox2.TabIndex = 186
        Me.GroupBox2.TabStop = False
        '
        'Fr_od_dnia
        '
        Me.Fr_od_dnia.Controls.Add(Me.Od_dnia)
        Me.Fr_od_dnia.Location = New System.Drawing.Point(4, 3)
        Me.Fr_od_dnia.Name = "Fr_od_dnia"
        Me.Fr_od_dnia.Size = New System.Drawing.Size(184, 41)
        Me.Fr_od_dnia.TabIndex = 187
        Me.Fr_od_dnia.TabStop = False
        Me.Fr_od_dnia.Text = "Od dnia"
        '
        'Od_dnia
        '
        Me.Od_dnia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Od_dnia.Location = New System.Drawing.Point(46, 15)
        Me.Od_dnia.Name = "Od_dnia"
        Me.Od_dnia.Size = New System.Drawing.Size(132, 20)
        Me.Od_dnia.TabIndex = 172
        '
        'Lp
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle2
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Lp.Width = 40
        '
        'Karta_PIN
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Karta_PIN.DefaultCellStyle = DataGridViewCellStyle3
        Me.Karta_PIN.HeaderText = "Karta PIN"
        Me.Karta_PIN.Name = "Karta_PIN"
        Me.Karta_PIN.ReadOnly = True
        Me.Karta_PIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Karta_PIN.Width = 200
        '
        'Data
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle4
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 150
        '
        'Godzina
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle5
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Godzina.Width = 150
        '
        'Kontroler
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Kontroler.DefaultCellStyle = DataGridViewCellStyle6
        Me.Kontroler.HeaderText = "Kontroler"
        Me.Kontroler.Name = "Kontroler"
        Me.Kontroler.ReadOnly = True
        Me.Kontroler.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Kontroler.Width = 70
        '
        'Sterownik
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sterownik.DefaultCellStyle = DataGridViewCellStyle7
        Me.Sterownik.HeaderText = "Sterownik"
        Me.Sterownik.Name = "Sterownik"
        Me.Sterownik.ReadOnly = True
        Me.Sterownik.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sterownik.Width = 70
        '
        'Archiwum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1455, 864)
        Me.Controls.Add(Me.Fr_od_dnia)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Fr_pokój)
        Me.Controls.Add(Me.Fr_do_dnia)
        Me.Controls.Add(Me.TabelaRp)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Archiwum"
        Me.Text = "Archiwum"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Fr_do_dnia.ResumeLayout(False)
        CType(Me.TabelaRp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Fr_pokój.ResumeLayout(False)
        Me.Fr_pokój.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Fr_od_dnia.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Fr_do_dnia As System.Windows.Forms.GroupBox
    Friend WithEvents Do_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Rez2R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rez1R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MlodR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents N100R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents N50R As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NNR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NUR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZnR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZpoR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UbR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UwychR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UmR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UwR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dyżur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nadliczb As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nocne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dodatk As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Niedz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FaktGodz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FaktDni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NormGodz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NormDni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mies As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents TabelaRp As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_Szukaj As System.Windows.Forms.Button
    Friend WithEvents txtNumer_pokoju As System.Windows.Forms.TextBox
    Friend WithEvents Fr_pokój As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumer_karty As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Fr_od_dnia As System.Windows.Forms.GroupBox
    Friend WithEvents Od_dnia As System.Windows.Forms.DateTimePicker
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Karta_PIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Godzina As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kontroler As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sterownik As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
