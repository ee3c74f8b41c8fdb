Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PinKod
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PinKod))
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.TabelaZA = New System.Windows.Forms.DataGridView
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status_ZA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KodPrac = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Klawisz_Zmiany = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.frmPin = New System.Windows.Forms.GroupBox
        Me.Logowanie_karta = New System.Windows.Forms.CheckBox
        Me.txtPin = New System.Windows.Forms.TextBox
        Me.Klawisz_Tymczasowy = New System.Windows.Forms.Button
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.StatusPinBrakDostepu = New System.Windows.Forms.RadioButton
        Me.StatusPin2 = New System.Windows.Forms.RadioButton
        Me.StatusPin1 = New System.Windows.Forms.RadioButton
        Me.StatusPin0 = New System.Windows.Forms.RadioButton
        Me.txtNazwisko = New System.Windows.Forms.TextBox
        Me.Czas_tasmy = New System.Windows.Forms.Timer(Me.components)
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.frmPin.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 135
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Pionowo
        '
        Me.Pionowo.Enabled = False
        Me.Pionowo.Location = New System.Drawing.Point(0, 765)
        Me.Pionowo.Name = "Pionowo"
        Me.Pionowo.Size = New System.Drawing.Size(1024, 41)
        Me.Pionowo.TabIndex = 134
        Me.Pionowo.Text = "0; 765"
        Me.Pionowo.UseVisualStyleBackColor = True
        Me.Pionowo.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 133
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'TabelaZA
        '
        Me.TabelaZA.AllowUserToAddRows = False
        Me.TabelaZA.AllowUserToDeleteRows = False
        Me.TabelaZA.AllowUserToResizeColumns = False
        Me.TabelaZA.AllowUserToResizeRows = False
        Me.TabelaZA.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaZA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.TabelaZA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaZA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Nazwisko, Me.Status_ZA, Me.KodPrac})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZA.DefaultCellStyle = DataGridViewCellStyle7
        Me.TabelaZA.Location = New System.Drawing.Point(8, 12)
        Me.TabelaZA.MultiSelect = False
        Me.TabelaZA.Name = "TabelaZA"
        Me.TabelaZA.ReadOnly = True
        Me.TabelaZA.RowHeadersVisible = False
        Me.TabelaZA.RowTemplate.Height = 18
        Me.TabelaZA.RowTemplate.ReadOnly = True
        Me.TabelaZA.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaZA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaZA.ShowCellErrors = False
        Me.TabelaZA.ShowCellToolTips = False
        Me.TabelaZA.ShowEditingIcon = False
        Me.TabelaZA.ShowRowErrors = False
        Me.TabelaZA.Size = New System.Drawing.Size(557, 747)
        Me.TabelaZA.TabIndex = 161
        '
        'Lp
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle1
        Me.Lp.HeaderText = "Lp"
        Me.Lp.MaxInputLength = 5
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 70
        '
        'Nazwisko
        '
        Me.Nazwisko.HeaderText = "Nazwisko"
        Me.Nazwisko.MaxInputLength = 50
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwisko.Width = 400
        '
        'Status_ZA
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status_ZA.DefaultCellStyle = DataGridViewCellStyle2
        Me.Status_ZA.HeaderText = "Status"
        Me.Status_ZA.MaxInputLength = 3
        Me.Status_ZA.Name = "Status_ZA"
        Me.Status_ZA.ReadOnly = True
        Me.Status_ZA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status_ZA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Status_ZA.Width = 60
        '
        'KodPrac
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.KodPrac.DefaultCellStyle = DataGridViewCellStyle3
        Me.KodPrac.HeaderText = "KodPrac"
        Me.KodPrac.MaxInputLength = 5
        Me.KodPrac.Name = "KodPrac"
        Me.KodPrac.ReadOnly = True
        Me.KodPrac.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.KodPrac.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Klawisz_Zmiany)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox1.Location = New System.Drawing.Point(582, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 69)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'Klawisz_Zmiany
        '
        Me.Klawisz_Zmiany.Location = New System.Drawing.Point(24, 20)
        Me.Klawisz_Zmiany.Name = "Klawisz_Zmiany"
        Me.Klawisz_Zmiany.Size = New System.Drawing.Size(175, 39)
        Me.Klawisz_Zmiany.TabIndex = 161
        Me.Klawisz_Zmiany.Text = "Zmiany"
        Me.Klawisz_Zmiany.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(240, 20)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(175, 39)
        Me.Klawisz_Koniec.TabIndex = 160
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'frmPin
        '
        Me.frmPin.Controls.Add(Me.Logowanie_karta)
        Me.frmPin.Controls.Add(Me.txtPin)
        Me.frmPin.Controls.Add(Me.Klawisz_Tymczasowy)
        Me.frmPin.Controls.Add(Me.Klawisz_Zapisz)
        Me.frmPin.Controls.Add(Me.Klawisz_Anuluj)
        Me.frmPin.Controls.Add(Me.Label8)
        Me.frmPin.Controls.Add(Me.Label7)
        Me.frmPin.Controls.Add(Me.Label6)
        Me.frmPin.Controls.Add(Me.Label5)
        Me.frmPin.Controls.Add(Me.StatusPinBrakDostepu)
        Me.frmPin.Controls.Add(Me.StatusPin2)
        Me.frmPin.Controls.Add(Me.StatusPin1)
        Me.frmPin.Controls.Add(Me.StatusPin0)
        Me.frmPin.Controls.Add(Me.txtNazwisko)
        Me.frmPin.Enabled = False
        Me.frmPin.Location = New System.Drawing.Point(582, 92)
        Me.frmPin.Name = "frmPin"
        Me.frmPin.Size = New System.Drawing.Size(434, 266)
        Me.frmPin.TabIndex = 164
        Me.frmPin.TabStop = False
        '
        'Logowanie_karta
        '
        Me.Logowanie_karta.AutoSize = True
        Me.Logowanie_karta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Logowanie_karta.Location = New System.Drawing.Point(161, 180)
        Me.Logowanie_karta.Name = "Logowanie_karta"
        Me.Logowanie_karta.Size = New System.Drawing.Size(193, 17)
        Me.Logowanie_karta.TabIndex = 165
        Me.Logowanie_karta.Text = "Logowanie przy pomocy karty"
        Me.Logowanie_karta.UseVisualStyleBackColor = True
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(27, 180)
        Me.txtPin.MaxLength = 50
        Me.txtPin.Name = "txtPin"
        Me.txtPin.ReadOnly = True
        Me.txtPin.Size = New System.Drawing.Size(116, 20)
        Me.txtPin.TabIndex = 178
        Me.txtPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Tymczasowy
        '
        Me.Klawisz_Tymczasowy.Location = New System.Drawing.Point(27, 220)
        Me.Klawisz_Tymczasowy.Name = "Klawisz_Tymczasowy"
        Me.Klawisz_Tymczasowy.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Tymczasowy.TabIndex = 177
        Me.Klawisz_Tymczasowy.Text = "Tymczasowy pin"
        Me.Klawisz_Tymczasowy.UseVisualStyleBackColor = True
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(295, 220)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Zapisz.TabIndex = 176
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(161, 220)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Anuluj.TabIndex = 175
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(216, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 174
        Me.Label8.Text = "administrator"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(216, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 173
        Me.Label7.Text = "minimum jedna osoba otrzyma status"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(216, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 13)
        Me.Label6.TabIndex = 172
        Me.Label6.Text = "Funkcja PIN będzie aktywna jeżeli"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(216, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "Uwaga:"
        '
        'StatusPinBrakDostepu
        '
        Me.StatusPinBrakDostepu.AutoSize = True
        Me.StatusPinBrakDostepu.Checked = True
        Me.StatusPinBrakDostepu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPinBrakDostepu.Location = New System.Drawing.Point(27, 132)
        Me.StatusPinBrakDostepu.Name = "StatusPinBrakDostepu"
        Me.StatusPinBrakDostepu.Size = New System.Drawing.Size(99, 17)
        Me.StatusPinBrakDostepu.TabIndex = 170
        Me.StatusPinBrakDostepu.TabStop = True
        Me.StatusPinBrakDostepu.Text = "brak dostępu"
        Me.StatusPinBrakDostepu.UseVisualStyleBackColor = True
        '
        'StatusPin2
        '
        Me.StatusPin2.AutoSize = True
        Me.StatusPin2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin2.Location = New System.Drawing.Point(27, 108)
        Me.StatusPin2.Name = "StatusPin2"
        Me.StatusPin2.Size = New System.Drawing.Size(98, 17)
        Me.StatusPin2.TabIndex = 168
        Me.StatusPin2.Text = "2  -  obsługa"
        Me.StatusPin2.UseVisualStyleBackColor = True
        '
        'StatusPin1
        '
        Me.StatusPin1.AutoSize = True
        Me.StatusPin1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin1.Location = New System.Drawing.Point(27, 84)
        Me.StatusPin1.Name = "StatusPin1"
        Me.StatusPin1.Size = New System.Drawing.Size(90, 17)
        Me.StatusPin1.TabIndex = 167
        Me.StatusPin1.Text = "1  -  nadzór"
        Me.StatusPin1.UseVisualStyleBackColor = True
        '
        'StatusPin0
        '
        Me.StatusPin0.AutoSize = True
        Me.StatusPin0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin0.Location = New System.Drawing.Point(27, 60)
        Me.StatusPin0.Name = "StatusPin0"
        Me.StatusPin0.Size = New System.Drawing.Size(124, 17)
        Me.StatusPin0.TabIndex = 166
        Me.StatusPin0.Text = "0  -  administrator"
        Me.StatusPin0.UseVisualStyleBackColor = True
        '
        'txtNazwisko
        '
        Me.txtNazwisko.Location = New System.Drawing.Point(27, 19)
        Me.txtNazwisko.MaxLength = 50
        Me.txtNazwisko.Name = "txtNazwisko"
        Me.txtNazwisko.ReadOnly = True
        Me.txtNazwisko.Size = New System.Drawing.Size(388, 20)
        Me.txtNazwisko.TabIndex = 158
        Me.txtNazwisko.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Czas_tasmy
        '
        Me.Czas_tasmy.Interval = 1000
        '
        'PinKod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1541, 891)
        Me.Controls.Add(Me.frmPin)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabelaZA)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "PinKod"
        Me.Text = "PIN"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.frmPin.ResumeLayout(False)
        Me.frmPin.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Pionowo As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents TabelaZA As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zmiany As System.Windows.Forms.Button
    Friend WithEvents frmPin As System.Windows.Forms.GroupBox
    Friend WithEvents txtNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents StatusPin2 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPin1 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPin0 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPinBrakDostepu As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Anuluj As System.Windows.Forms.Button
    Friend WithEvents Logowanie_karta As System.Windows.Forms.CheckBox
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Tymczasowy As System.Windows.Forms.Button
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status_ZA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KodPrac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Czas_tasmy As System.Windows.Forms.Timer
End Class
End Namespace
