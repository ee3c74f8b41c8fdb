/*
 * The main menu window: a set of buttons, each opening one part of the hotel program. On load,
 * ApplyRights enables buttons from the current user's group permissions, or, under any other
 * license type, leaves only Help and About usable. Every button shares Button_Click, which picks
 * the action from the button's name and shows the chosen window modally, using the button's image
 * as its icon and the button's text as its title.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using VFramework;
using VFramework.Components;

namespace Hotel {
    public partial class frmMain : frmTemplate {
        private VButton btnReservations;
        private VButton btnSettings;
        private VButton btnHelp;
        private VButton btnSales;
        private VButton btnBackup;
        private VButton btnReports;
        private VButton btnPayments;
        private VButton btnDeliveries;
        private VButton btnDatabase;
        private VButton btnAbout;
        public frmMain() {
            this.InitializeComponent();

            // Set after InitializeComponent so it replaces the font applied from resources.
            this.Font = Program.Instance.Settings.MainFont;
            this.Icon = System.Drawing.Icon.ExtractAssociatedIcon(System.Windows.Forms.Application.ExecutablePath);
        }
        protected override void OnLoad(EventArgs e) {
            base.OnLoad(e);

            this.ApplyRights();
        }

        protected override void Localize() {
            base.Localize();

            // The title is two localized strings joined by a space.
            this.Text = VLocalizer.GetString("Sytavan") + " " + VLocalizer.GetString("Hotel");
        }
        /// <summary>
        /// Full and Demo licenses follow the group flags; Payments and Database share one flag,
        /// Backup and Settings another, and About keeps its designer state.
        /// </summary>
        private void ApplyRights() {
            if (Program.Instance.RegInfo.LicenseType == EVLicenseType.Full || 
                Program.Instance.RegInfo.LicenseType == EVLicenseType.Demo) {

                HotelDataSet.GroupsRow groupsRow = Program.Instance.User.GroupsRow;

                btnReservations.Enabled = groupsRow.Can_Book;
                btnDeliveries.Enabled = groupsRow.Can_Deliver;
                btnSales.Enabled = groupsRow.Can_Sell;
                btnPayments.Enabled = groupsRow.Can_Edit_Database;
                btnDatabase.Enabled = groupsRow.Can_Edit_Database;
                btnReports.Enabled = groupsRow.Can_See_Reports;
                btnBackup.Enabled = groupsRow.Can_Use_Tools;
                btnSettings.Enabled = groupsRow.Can_Use_Tools;
                btnHelp.Enabled = groupsRow.Can_See_Help;
            } else {
                // Disables every child control, then re-enables the two that stay open.
                for (int i = 0; i < this.Controls.Count; i++ )
                    this.Controls[i].Enabled = false;

                btnHelp.Enabled = true;
                btnAbout.Enabled = true;
            }
        }
        private void Button_Click(object sender, EventArgs e) {
            Form form = null;
            Button button = (Button)sender;
            // Drops the three-letter prefix, so "btnSales" becomes "Sales"; a name matching no
            // case leaves form null and nothing happens.
            string buttonName = button.Name.Remove(0, 3);

            switch (buttonName) {
                case "Reservations": form = new frmReservations(); break;
                case "Deliveries": form = new frmOperation(OperationType.Delivery); break;
                case "Sales": form = new frmOperation(OperationType.Sale); break;
                case "Payments": form = new frmPayments(); break;
                case "Database": form = new frmDatabase(); break;
                case "Reports": form = new frmReports(); break;
                case "Backup": form = new frmBackup(); break;
                case "Settings": form = new frmSettings(); break;
                // Help and About act directly and leave form null.
                case "Help": Help.ShowHelp(this, Program.Instance.HelpFileName, HelpNavigator.TableOfContents); break;
                case "About": Program.Instance.ShowAboutBox(VLocalizer.GetString("Hotel")); break;
            }

            if (form != null) {
                // The icon is made from the button's image, which is cast to Bitmap.
                form.Icon = System.Drawing.Icon.FromHandle(((Bitmap)button.Image).GetHicon());
                form.Text = button.Text.Trim(); // Delete new lines
                // Blocks the menu until the opened window closes.
                form.ShowDialog();
            }
        }
    }
}
