namespace Hotel
{
    partial class frmRoom
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRoom));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.pPeriod = new System.Windows.Forms.Panel();
            this.dtpEnd = new VFramework.Components.VDateTimePicker();
            this.dtpStart = new VFramework.Components.VDateTimePicker();
            this.nudDays = new System.Windows.Forms.NumericUpDown();
            this.label10 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.lblRoom = new System.Windows.Forms.Label();
            this.dgData = new VFramework.Components.VDataGridView();
            this.pFields = new System.Windows.Forms.Panel();
            this.btnAdd = new VFramework.Components.VButton();
            this.chkIsChild = new System.Windows.Forms.CheckBox();
            this.txtNote = new VFramework.Components.VTextBox();
            this.label5 = new System.Windows.Forms.Label();
            this.txtName = new VFramework.Components.VTextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.btnOK = new VFramework.Components.VButton();
            this.lblTotal = new System.Windows.Forms.Label();
            this.btnPrint = new VFramework.Components.VButton();
            this.label1 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.lblSum = new System.Windows.Forms.Label();
            this.lblDiscount = new System.Windows.Forms.Label();
            this.nudDiscount = new System.Windows.Forms.NumericUpDown();
            this.btnCancel = new VFramework.Components.VButton();
            this.btnDelete = new VFramework.Components.VButton();
            this.btnCheckInOut = new VFramework.Components.VButton();
            this.pPeriod.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudDays)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgData)).BeginInit();
            this.pFields.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudDiscount)).BeginInit();
            this.SuspendLayout();
            // 
            // pPeriod
            // 
            resources.ApplyResources(this.pPeriod, "pPeriod");
            this.pPeriod.BackColor = System.Drawing.Color.LightGray;
            this.pPeriod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pPeriod.Controls.Add(this.dtpEnd);
            this.pPeriod.Controls.Add(this.dtpStart);
            this.pPeriod.Controls.Add(this.nudDays);
            this.pPeriod.Controls.Add(this.label10);
            this.pPeriod.Controls.Add(this.label3);
            this.pPeriod.Controls.Add(this.label2);
            this.pPeriod.Controls.Add(this.lblRoom);
            this.pPeriod.Name = "pPeriod";
            // 
            // dtpEnd
            // 
            resources.ApplyResources(this.dtpEnd, "dtpEnd");
            this.dtpEnd.BackColor = System.Drawing.SystemColors.Window;
            this.dtpEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.dtpEnd.Name = "dtpEnd";
            this.dtpEnd.SelectedDate = new System.DateTime(2012, 8, 25, 15, 15, 46, 671);
            this.dtpEnd.Tag = "";
            this.dtpEnd.SelectedDateChanged += new System.ComponentModel.PropertyChangedEventHandler(this.DateTimePicker_SelectedDateChanged);
            // 
            // dtpStart
            // 
            resources.ApplyResources(this.dtpStart, "dtpStart");
            this.dtpStart.BackColor = System.Drawing.SystemColors.Window;
            this.dtpStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.dtpStart.Name = "dtpStart";
            this.dtpStart.SelectedDate = new System.DateTime(2012, 8, 25, 15, 15, 46, 671);
            this.dtpStart.Tag = "";
            this.dtpStart.SelectedDateChanged += new System.ComponentModel.PropertyChangedEventHandler(this.DateTimePicker_SelectedDateChanged);
            // 
            // nudDays
            // 
            resources.ApplyResources(this.nudDays, "nudDays");
            this.nudDays.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
            this.nudDays.Name = "nudDays";
            this.nudDays.Tag = "OffsetY=-2";
            this.nudDays.ValueChanged += new System.EventHandler(this.nudDays_ValueChanged);
            // 
            // label10
            // 
            resources.ApplyResources(this.label10, "label10");
            this.label10.Name = "label10";
            this.label10.Tag = "OffsetY=-2";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // lblRoom
            // 
            resources.ApplyResources(this.lblRoom, "lblRoom");
            this.lblRoom.ForeColor = System.Drawing.Color.MediumBlue;
            this.lblRoom.Name = "lblRoom";
            // 
            // dgData
            // 
            this.dgData.AllowUserToAddRows = false;
            this.dgData.AllowUserToDeleteRows = false;
            resources.ApplyResources(this.dgData, "dgData");
            this.dgData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells;
            this.dgData.BackgroundColor = System.Drawing.Color.DarkGray;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgData.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.dgData.MenuItems = VFramework.EVMenuItem.Delete;
            this.dgData.Name = "dgData";
            this.dgData.Tag = "OffsetY=-20";
            this.dgData.RowsRemoved += new System.Windows.Forms.DataGridViewRowsRemovedEventHandler(this.dgData_RowsRemoved);
            // 
            // pFields
            // 
            resources.ApplyResources(this.pFields, "pFields");
            this.pFields.BackColor = System.Drawing.Color.LightGray;
            this.pFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pFields.Controls.Add(this.btnAdd);
            this.pFields.Controls.Add(this.chkIsChild);
            this.pFields.Controls.Add(this.txtNote);
            this.pFields.Controls.Add(this.label5);
            this.pFields.Controls.Add(this.txtName);
            this.pFields.Controls.Add(this.label4);
            this.pFields.Name = "pFields";
            this.pFields.Tag = "Visible=false";
            // 
            // btnAdd
            // 
            resources.ApplyResources(this.btnAdd, "btnAdd");
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // chkIsChild
            // 
            resources.ApplyResources(this.chkIsChild, "chkIsChild");
            this.chkIsChild.Name = "chkIsChild";
            this.chkIsChild.UseVisualStyleBackColor = true;
            // 
            // txtNote
            // 
            resources.ApplyResources(this.txtNote, "txtNote");
            this.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtNote.MaxValue = 2147483647;
            this.txtNote.MinValue = -2147483648;
            this.txtNote.Name = "txtNote";
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // txtName
            // 
            this.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.MaxValue = 2147483647;
            this.txtName.MinValue = -2147483648;
            this.txtName.Name = "txtName";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Name = "btnOK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // lblTotal
            // 
            resources.ApplyResources(this.lblTotal, "lblTotal");
            this.lblTotal.ForeColor = System.Drawing.Color.MediumBlue;
            this.lblTotal.Name = "lblTotal";
            // 
            // btnPrint
            // 
            resources.ApplyResources(this.btnPrint, "btnPrint");
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.Click += new System.EventHandler(this.btnPrint_Click);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // label6
            // 
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // label9
            // 
            resources.ApplyResources(this.label9, "label9");
            this.label9.ForeColor = System.Drawing.Color.MediumBlue;
            this.label9.Name = "label9";
            // 
            // lblSum
            // 
            resources.ApplyResources(this.lblSum, "lblSum");
            this.lblSum.Name = "lblSum";
            // 
            // lblDiscount
            // 
            resources.ApplyResources(this.lblDiscount, "lblDiscount");
            this.lblDiscount.Name = "lblDiscount";
            this.lblDiscount.Tag = "";
            // 
            // nudDiscount
            // 
            resources.ApplyResources(this.nudDiscount, "nudDiscount");
            this.nudDiscount.BackColor = System.Drawing.Color.White;
            this.nudDiscount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudDiscount.ForeColor = System.Drawing.Color.Black;
            this.nudDiscount.Maximum = new decimal(new int[] {
            200,
            0,
            0,
            0});
            this.nudDiscount.Name = "nudDiscount";
            this.nudDiscount.Tag = "OffsetX=10";
            this.nudDiscount.ValueChanged += new System.EventHandler(this.nudDiscount_ValueChanged);
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Name = "btnCancel";
            // 
            // btnDelete
            // 
            resources.ApplyResources(this.btnDelete, "btnDelete");
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCheckInOut
            // 
            resources.ApplyResources(this.btnCheckInOut, "btnCheckInOut");
            this.btnCheckInOut.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnCheckInOut.Name = "btnCheckInOut";
            this.btnCheckInOut.Click += new System.EventHandler(this.btnCheckInOut_Click);
            // 
            // frmRoom
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnCheckInOut);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.nudDiscount);
            this.Controls.Add(this.lblDiscount);
            this.Controls.Add(this.lblSum);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.btnPrint);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.pFields);
            this.Controls.Add(this.dgData);
            this.Controls.Add(this.pPeriod);
            this.Name = "frmRoom";
            this.pPeriod.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.nudDays)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgData)).EndInit();
            this.pFields.ResumeLayout(false);
            this.pFields.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudDiscount)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Panel pPeriod;
        private System.Windows.Forms.Label lblRoom;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label2;
        private VFramework.Components.VDataGridView dgData;
        private System.Windows.Forms.Panel pFields;
        private System.Windows.Forms.Label label4;
        private VFramework.Components.VTextBox txtNote;
        private System.Windows.Forms.Label label5;
        private VFramework.Components.VTextBox txtName;
        private System.Windows.Forms.CheckBox chkIsChild;
        private VFramework.Components.VButton btnAdd;
        private VFramework.Components.VButton btnOK;
        private System.Windows.Forms.Label lblTotal;
        private VFramework.Components.VButton btnPrint;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label lblSum;
        private System.Windows.Forms.Label lblDiscount;
        private System.Windows.Forms.NumericUpDown nudDiscount;
        private VFramework.Components.VButton btnCancel;
        private VFramework.Components.VButton btnDelete;
        private VFramework.Components.VButton btnCheckInOut;
        private System.Windows.Forms.NumericUpDown nudDays;
        private System.Windows.Forms.Label label10;
        private VFramework.Components.VDateTimePicker dtpEnd;
        private VFramework.Components.VDateTimePicker dtpStart;


    }
}
