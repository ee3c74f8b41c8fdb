Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHotel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDateToday As System.Windows.Forms.Label
    Friend WithEvents lblTimeToday As System.Windows.Forms.Label
    Friend WithEvents grpRoomInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpAddCharges As System.Windows.Forms.GroupBox
    Friend WithEvents grpTotalCharges As System.Windows.Forms.GroupBox
    Friend WithEvents lblNights As System.Windows.Forms.Label
    Friend WithEvents txtNights As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomService As System.Windows.Forms.Label
    Friend WithEvents txtRoomService As System.Windows.Forms.TextBox
    Friend WithEvents lblTelephone As System.Windows.Forms.Label
    Friend WithEvents txtTelephone As System.Windows.Forms.TextBox
    Friend WithEvents lblMisc As System.Windows.Forms.Label
    Friend WithEvents txtMisc As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomChargesLbl As System.Windows.Forms.Label
    Friend WithEvents lblAddChargesLbl As System.Windows.Forms.Label
    Friend WithEvents lblSubtotalLbl As System.Windows.Forms.Label
    Friend WithEvents lblTaxLbl As System.Windows.Forms.Label
    Friend WithEvents lblTotalLbl As System.Windows.Forms.Label
    Friend WithEvents lblRoomCharges As System.Windows.Forms.Label
    Friend WithEvents lblAddCharges As System.Windows.Forms.Label
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblDateTodayLbl As System.Windows.Forms.Label
    Friend WithEvents lblTimeTodayLbl As System.Windows.Forms.Label
    Friend WithEvents lblNightlyCharge As System.Windows.Forms.Label
    Friend WithEvents txtNightlyCharge As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDateToday = New System.Windows.Forms.Label
        Me.lblTimeToday = New System.Windows.Forms.Label
        Me.grpRoomInfo = New System.Windows.Forms.GroupBox
        Me.grpAddCharges = New System.Windows.Forms.GroupBox
        Me.grpTotalCharges = New System.Windows.Forms.GroupBox
        Me.lblNights = New System.Windows.Forms.Label
        Me.txtNights = New System.Windows.Forms.TextBox
        Me.lblRoomService = New System.Windows.Forms.Label
        Me.txtRoomService = New System.Windows.Forms.TextBox
        Me.lblTelephone = New System.Windows.Forms.Label
        Me.txtTelephone = New System.Windows.Forms.TextBox
        Me.lblMisc = New System.Windows.Forms.Label
        Me.txtMisc = New System.Windows.Forms.TextBox
        Me.lblRoomChargesLbl = New System.Windows.Forms.Label
        Me.lblAddChargesLbl = New System.Windows.Forms.Label
        Me.lblSubtotalLbl = New System.Windows.Forms.Label
        Me.lblTaxLbl = New System.Windows.Forms.Label
        Me.lblTotalLbl = New System.Windows.Forms.Label
        Me.lblRoomCharges = New System.Windows.Forms.Label
        Me.lblAddCharges = New System.Windows.Forms.Label
        Me.lblSubtotal = New System.Windows.Forms.Label
        Me.lblTax = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.btnCalculate = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.lblDateTodayLbl = New System.Windows.Forms.Label
        Me.lblTimeTodayLbl = New System.Windows.Forms.Label
        Me.lblNightlyCharge = New System.Windows.Forms.Label
        Me.txtNightlyCharge = New System.Windows.Forms.TextBox
        Me.grpRoomInfo.SuspendLayout()
        Me.grpAddCharges.SuspendLayout()
        Me.grpTotalCharges.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(168, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(200, 31)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Highlander Hotel"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateToday
        '
        Me.lblDateToday.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDateToday.Location = New System.Drawing.Point(376, 56)
        Me.lblDateToday.Name = "lblDateToday"
        Me.lblDateToday.Size = New System.Drawing.Size(104, 16)
        Me.lblDateToday.TabIndex = 1
        Me.lblDateToday.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimeToday
        '
        Me.lblTimeToday.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTimeToday.Location = New System.Drawing.Point(376, 88)
        Me.lblTimeToday.Name = "lblTimeToday"
        Me.lblTimeToday.Size = New System.Drawing.Size(104, 16)
        Me.lblTimeToday.TabIndex = 2
        Me.lblTimeToday.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpRoomInfo
        '
        Me.grpRoomInfo.Controls.Add(Me.txtNightlyCharge)
        Me.grpRoomInfo.Controls.Add(Me.lblNightlyCharge)
        Me.grpRoomInfo.Controls.Add(Me.txtNights)
        Me.grpRoomInfo.Controls.Add(Me.lblNights)
        Me.grpRoomInfo.Location = New System.Drawing.Point(32, 136)
        Me.grpRoomInfo.Name = "grpRoomInfo"
        Me.grpRoomInfo.Size = New System.Drawing.Size(200, 144)
        Me.grpRoomInfo.TabIndex = 3
        Me.grpRoomInfo.TabStop = False
        Me.grpRoomInfo.Text = "Room Information"
        '
        'grpAddCharges
        '
        Me.grpAddCharges.Controls.Add(Me.txtMisc)
        Me.grpAddCharges.Controls.Add(Me.lblMisc)
        Me.grpAddCharges.Controls.Add(Me.txtTelephone)
        Me.grpAddCharges.Controls.Add(Me.lblTelephone)
        Me.grpAddCharges.Controls.Add(Me.txtRoomService)
        Me.grpAddCharges.Controls.Add(Me.lblRoomService)
        Me.grpAddCharges.Location = New System.Drawing.Point(244, 136)
        Me.grpAddCharges.Name = "grpAddCharges"
        Me.grpAddCharges.Size = New System.Drawing.Size(240, 144)
        Me.grpAddCharges.TabIndex = 4
        Me.grpAddCharges.TabStop = False
        Me.grpAddCharges.Text = "Additional Charges"
        '
        'grpTotalCharges
        '
        Me.grpTotalCharges.Controls.Add(Me.lblTotal)
        Me.grpTotalCharges.Controls.Add(Me.lblTax)
        Me.grpTotalCharges.Controls.Add(Me.lblSubtotal)
        Me.grpTotalCharges.Controls.Add(Me.lblAddCharges)
        Me.grpTotalCharges.Controls.Add(Me.lblRoomCharges)
        Me.grpTotalCharges.Controls.Add(Me.lblTotalLbl)
        Me.grpTotalCharges.Controls.Add(Me.lblTaxLbl)
        Me.grpTotalCharges.Controls.Add(Me.lblSubtotalLbl)
        Me.grpTotalCharges.Controls.Add(Me.lblAddChargesLbl)
        Me.grpTotalCharges.Controls.Add(Me.lblRoomChargesLbl)
        Me.grpTotalCharges.Location = New System.Drawing.Point(32, 288)
        Me.grpTotalCharges.Name = "grpTotalCharges"
        Me.grpTotalCharges.Size = New System.Drawing.Size(456, 176)
        Me.grpTotalCharges.TabIndex = 5
        Me.grpTotalCharges.TabStop = False
        Me.grpTotalCharges.Text = "Total Charges"
        '
        'lblNights
        '
        Me.lblNights.Location = New System.Drawing.Point(16, 40)
        Me.lblNights.Name = "lblNights"
        Me.lblNights.Size = New System.Drawing.Size(88, 16)
        Me.lblNights.TabIndex = 0
        Me.lblNights.Text = "&Nights:"
        Me.lblNights.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNights
        '
        Me.txtNights.Location = New System.Drawing.Point(104, 38)
        Me.txtNights.Name = "txtNights"
        Me.txtNights.Size = New System.Drawing.Size(80, 20)
        Me.txtNights.TabIndex = 1
        Me.txtNights.Text = ""
        Me.txtNights.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRoomService
        '
        Me.lblRoomService.Location = New System.Drawing.Point(32, 24)
        Me.lblRoomService.Name = "lblRoomService"
        Me.lblRoomService.Size = New System.Drawing.Size(88, 16)
        Me.lblRoomService.TabIndex = 0
        Me.lblRoomService.Text = "Room S&ervice:"
        Me.lblRoomService.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRoomService
        '
        Me.txtRoomService.Location = New System.Drawing.Point(120, 22)
        Me.txtRoomService.Name = "txtRoomService"
        Me.txtRoomService.Size = New System.Drawing.Size(96, 20)
        Me.txtRoomService.TabIndex = 1
        Me.txtRoomService.Text = ""
        Me.txtRoomService.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTelephone
        '
        Me.lblTelephone.Location = New System.Drawing.Point(32, 64)
        Me.lblTelephone.Name = "lblTelephone"
        Me.lblTelephone.Size = New System.Drawing.Size(88, 16)
        Me.lblTelephone.TabIndex = 2
        Me.lblTelephone.Text = "&Telephone:"
        Me.lblTelephone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTelephone
        '
        Me.txtTelephone.Location = New System.Drawing.Point(120, 62)
        Me.txtTelephone.Name = "txtTelephone"
        Me.txtTelephone.Size = New System.Drawing.Size(96, 20)
        Me.txtTelephone.TabIndex = 3
        Me.txtTelephone.Text = ""
        Me.txtTelephone.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMisc
        '
        Me.lblMisc.Location = New System.Drawing.Point(32, 104)
        Me.lblMisc.Name = "lblMisc"
        Me.lblMisc.Size = New System.Drawing.Size(88, 16)
        Me.lblMisc.TabIndex = 4
        Me.lblMisc.Text = "&Misc:"
        Me.lblMisc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMisc
        '
        Me.txtMisc.Location = New System.Drawing.Point(120, 102)
        Me.txtMisc.Name = "txtMisc"
        Me.txtMisc.Size = New System.Drawing.Size(96, 20)
        Me.txtMisc.TabIndex = 5
        Me.txtMisc.Text = ""
        Me.txtMisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRoomChargesLbl
        '
        Me.lblRoomChargesLbl.Location = New System.Drawing.Point(72, 32)
        Me.lblRoomChargesLbl.Name = "lblRoomChargesLbl"
        Me.lblRoomChargesLbl.Size = New System.Drawing.Size(128, 16)
        Me.lblRoomChargesLbl.TabIndex = 0
        Me.lblRoomChargesLbl.Text = "Room Charges:"
        Me.lblRoomChargesLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAddChargesLbl
        '
        Me.lblAddChargesLbl.Location = New System.Drawing.Point(72, 60)
        Me.lblAddChargesLbl.Name = "lblAddChargesLbl"
        Me.lblAddChargesLbl.Size = New System.Drawing.Size(128, 16)
        Me.lblAddChargesLbl.TabIndex = 1
        Me.lblAddChargesLbl.Text = "Additional Charges:"
        Me.lblAddChargesLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubtotalLbl
        '
        Me.lblSubtotalLbl.Location = New System.Drawing.Point(72, 88)
        Me.lblSubtotalLbl.Name = "lblSubtotalLbl"
        Me.lblSubtotalLbl.Size = New System.Drawing.Size(128, 16)
        Me.lblSubtotalLbl.TabIndex = 2
        Me.lblSubtotalLbl.Text = "Subtotal:"
        Me.lblSubtotalLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTaxLbl
        '
        Me.lblTaxLbl.Location = New System.Drawing.Point(72, 116)
        Me.lblTaxLbl.Name = "lblTaxLbl"
        Me.lblTaxLbl.Size = New System.Drawing.Size(128, 16)
        Me.lblTaxLbl.TabIndex = 3
        Me.lblTaxLbl.Text = "Tax:"
        Me.lblTaxLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalLbl
        '
        Me.lblTotalLbl.Location = New System.Drawing.Point(72, 144)
        Me.lblTotalLbl.Name = "lblTotalLbl"
        Me.lblTotalLbl.Size = New System.Drawing.Size(128, 16)
        Me.lblTotalLbl.TabIndex = 4
        Me.lblTotalLbl.Text = "Total:"
        Me.lblTotalLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRoomCharges
        '
        Me.lblRoomCharges.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRoomCharges.Location = New System.Drawing.Point(208, 32)
        Me.lblRoomCharges.Name = "lblRoomCharges"
        Me.lblRoomCharges.Size = New System.Drawing.Size(128, 16)
        Me.lblRoomCharges.TabIndex = 5
        Me.lblRoomCharges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAddCharges
        '
        Me.lblAddCharges.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAddCharges.Location = New System.Drawing.Point(208, 60)
        Me.lblAddCharges.Name = "lblAddCharges"
        Me.lblAddCharges.Size = New System.Drawing.Size(128, 16)
        Me.lblAddCharges.TabIndex = 6
        Me.lblAddCharges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubtotal.Location = New System.Drawing.Point(208, 88)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(128, 16)
        Me.lblSubtotal.TabIndex = 7
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax
        '
        Me.lblTax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTax.Location = New System.Drawing.Point(208, 116)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(128, 16)
        Me.lblTax.TabIndex = 8
        Me.lblTax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Location = New System.Drawing.Point(208, 144)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(128, 16)
        Me.lblTotal.TabIndex = 9
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(64, 488)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(96, 32)
        Me.btnCalculate.TabIndex = 6
        Me.btnCalculate.Text = "&Calculate Charges"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(208, 488)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(96, 32)
        Me.btnClear.TabIndex = 7
        Me.btnClear.Text = "Clea&r"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(352, 488)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(96, 32)
        Me.btnExit.TabIndex = 8
        Me.btnExit.Text = "E&xit"
        '
        'lblDateTodayLbl
        '
        Me.lblDateTodayLbl.Location = New System.Drawing.Point(288, 56)
        Me.lblDateTodayLbl.Name = "lblDateTodayLbl"
        Me.lblDateTodayLbl.Size = New System.Drawing.Size(80, 16)
        Me.lblDateTodayLbl.TabIndex = 9
        Me.lblDateTodayLbl.Text = "Today's Date:"
        Me.lblDateTodayLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeTodayLbl
        '
        Me.lblTimeTodayLbl.Location = New System.Drawing.Point(288, 88)
        Me.lblTimeTodayLbl.Name = "lblTimeTodayLbl"
        Me.lblTimeTodayLbl.Size = New System.Drawing.Size(80, 16)
        Me.lblTimeTodayLbl.TabIndex = 10
        Me.lblTimeTodayLbl.Text = "Time:"
        Me.lblTimeTodayLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNightlyCharge
        '
        Me.lblNightlyCharge.Location = New System.Drawing.Point(16, 80)
        Me.lblNightlyCharge.Name = "lblNightlyCharge"
        Me.lblNightlyCharge.Size = New System.Drawing.Size(88, 16)
        Me.lblNightlyCharge.TabIndex = 2
        Me.lblNightlyCharge.Text = "Nightly Char&ges:"
        Me.lblNightlyCharge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNightlyCharge
        '
        Me.txtNightlyCharge.Location = New System.Drawing.Point(104, 78)
        Me.txtNightlyCharge.Name = "txtNightlyCharge"
        Me.txtNightlyCharge.Size = New System.Drawing.Size(80, 20)
        Me.txtNightlyCharge.TabIndex = 3
        Me.txtNightlyCharge.Text = ""
        Me.txtNightlyCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmHotel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 542)
        Me.Controls.Add(Me.lblTimeTodayLbl)
        Me.Controls.Add(Me.lblDateTodayLbl)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.grpTotalCharges)
        Me.Controls.Add(Me.grpAddCharges)
        Me.Controls.Add(Me.grpRoomInfo)
        Me.Controls.Add(Me.lblTimeToday)
        Me.Controls.Add(Me.lblDateToday)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "frmHotel"
        Me.Text = "Room Charge Calculator"
        Me.grpRoomInfo.ResumeLayout(False)
        Me.grpAddCharges.ResumeLayout(False)
        Me.grpTotalCharges.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
