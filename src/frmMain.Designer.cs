namespace Hotel {
    partial class frmMain {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.btnReservations = new VFramework.Components.VButton();
            this.btnSettings = new VFramework.Components.VButton();
            this.btnHelp = new VFramework.Components.VButton();
            this.btnSales = new VFramework.Components.VButton();
            this.btnBackup = new VFramework.Components.VButton();
            this.btnReports = new VFramework.Components.VButton();
            this.btnPayments = new VFramework.Components.VButton();
            this.btnDeliveries = new VFramework.Components.VButton();
            this.btnDatabase = new VFramework.Components.VButton();
            this.btnAbout = new VFramework.Components.VButton();
            this.SuspendLayout();
            // 
            // btnReservations
            // 
            resources.ApplyResources(this.btnReservations, "btnReservations");
            this.btnReservations.Image = global::Hotel.Properties.Resources.Reservations;
            this.btnReservations.Name = "btnReservations";
            this.btnReservations.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnSettings
            // 
            resources.ApplyResources(this.btnSettings, "btnSettings");
            this.btnSettings.Image = global::Hotel.Properties.Resources.Settings;
            this.btnSettings.Name = "btnSettings";
            this.btnSettings.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnHelp
            // 
            resources.ApplyResources(this.btnHelp, "btnHelp");
            this.btnHelp.Image = global::Hotel.Properties.Resources.Help;
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnSales
            // 
            resources.ApplyResources(this.btnSales, "btnSales");
            this.btnSales.Image = global::Hotel.Properties.Resources.Sales;
            this.btnSales.Name = "btnSales";
            this.btnSales.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnBackup
            // 
            resources.ApplyResources(this.btnBackup, "btnBackup");
            this.btnBackup.Image = global::Hotel.Properties.Resources.Backup;
            this.btnBackup.Name = "btnBackup";
            this.btnBackup.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnReports
            // 
            resources.ApplyResources(this.btnReports, "btnReports");
            this.btnReports.Image = global::Hotel.Properties.Resources.Reports;
            this.btnReports.Name = "btnReports";
            this.btnReports.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnPayments
            // 
            resources.ApplyResources(this.btnPayments, "btnPayments");
            this.btnPayments.Image = global::Hotel.Properties.Resources.Payments;
            this.btnPayments.Name = "btnPayments";
            this.btnPayments.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnDeliveries
            // 
            resources.ApplyResources(this.btnDeliveries, "btnDeliveries");
            this.btnDeliveries.Image = global::Hotel.Properties.Resources.Deliveries;
            this.btnDeliveries.Name = "btnDeliveries";
            this.btnDeliveries.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnDatabase
            // 
            resources.ApplyResources(this.btnDatabase, "btnDatabase");
            this.btnDatabase.Image = global::Hotel.Properties.Resources.Database;
            this.btnDatabase.Name = "btnDatabase";
            this.btnDatabase.Click += new System.EventHandler(this.Button_Click);
            // 
            // btnAbout
            // 
            resources.ApplyResources(this.btnAbout, "btnAbout");
            this.btnAbout.Image = global::Hotel.Properties.Resources.About;
            this.btnAbout.Name = "btnAbout";
            this.btnAbout.Click += new System.EventHandler(this.Button_Click);
            // 
            // frmMain
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnDatabase);
            this.Controls.Add(this.btnAbout);
            this.Controls.Add(this.btnReservations);
            this.Controls.Add(this.btnSettings);
            this.Controls.Add(this.btnHelp);
            this.Controls.Add(this.btnSales);
            this.Controls.Add(this.btnBackup);
            this.Controls.Add(this.btnReports);
            this.Controls.Add(this.btnPayments);
            this.Controls.Add(this.btnDeliveries);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.Name = "frmMain";
            this.ShowInTaskbar = true;
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
