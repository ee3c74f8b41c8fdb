/*
 * Drives a dialog that either books a new stay for one room or shows an existing reservation for
 * check-in, check-out or deletion. The new-booking constructor leaves the date pickers and guest
 * fields editable: each added guest is priced night by night from the room's seasonal prices, and
 * the first guest fixes the period. The reservation constructor loads the saved guests read-only,
 * turning their discounted prices back into list prices. m_Total always holds the undiscounted sum
 * and m_Discount a fraction, and every label update subtracts the discount from them. The caller
 * reads Reservation and ReservationState after the dialog closes to learn what happened.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.Windows.Forms;
using VFramework;
using VFramework.Dialogs;
using VFramework.Database;
using VFramework.Components;

namespace Hotel
{
    public partial class frmRoom : frmTemplate
    {

        /// <summary>
        /// Undiscounted sum of the guest prices; the discount is only applied when labels are
        /// filled and when detail rows are saved.
        /// </summary>
        private decimal m_Total;
        /// <summary>
        /// Discount as a fraction, e.g. 0.15 for 15; nudDiscount allows up to 200, so values up to
        /// 2 are possible.
        /// </summary>
        private decimal m_Discount;
        private DataTable m_Table;
        private HotelDataSet.RoomsRow m_Room;
        private HotelDataSet.ReservationsRow m_Reservation;
        private ReservationState m_ReservationState;
        /// <summary>
        /// Ordinal of the first room price column; GetPrice treats the price columns as adult/child
        /// pairs, one pair per period.
        /// </summary>
        private readonly int PriceColumnIndex;
        private readonly int EndDateColumnIndex;

        public frmRoom(string roomID, DateTime startDate)
        {
            InitializeComponent();

            PriceColumnIndex = Program.Instance.DataSet.Rooms.Price1Column.Ordinal;
            EndDateColumnIndex = Program.Instance.DataSet.Periods.End_DateColumn.Ordinal;

            m_Room = Program.Instance.DataSet.Rooms.FindByID(roomID);
            m_Total = 0;
            m_Reservation = null;
            m_ReservationState = ReservationState.Unchanged;
            // A schema copy of the details table holds the guests being edited, so nothing reaches
            // the shared data set until OK is pressed.
            m_Table = Program.Instance.DataSet.Reservation_Details.Clone();
            // The key is cleared first because a column that belongs to the primary key cannot be
            // removed from the table.
            m_Table.PrimaryKey = new DataColumn[] { };
            // With the ID and reservation ID columns gone, btnAdd_Click can add rows as name,
            // child flag, price and note.
            m_Table.Columns.Remove(Program.Instance.DataSet.Reservation_Details.IDColumn.ColumnName);
            m_Table.Columns.Remove(Program.Instance.DataSet.Reservation_Details.Reservation_IDColumn.ColumnName);
            dgData.DataSource = m_Table;
            lblRoom.Text += roomID;
            dtpStart.SelectedDate = startDate;
            dtpEnd.SelectedDate = startDate;
            m_Discount = 0;
            UpdateTotal();
        }

        public frmRoom(HotelDataSet.ReservationsRow reservation)
        {
            InitializeComponent();

            m_Room = reservation.RoomsRow;
            m_Reservation = reservation;
            // The reservation stores the discount as a percentage float, so 15 becomes 0.15 here.
            m_Discount = (decimal)(reservation._Discount__ / 100f);
            m_ReservationState = ReservationState.Unchanged;
            m_Table = Program.Instance.DataSet.Reservation_Details.Clone();
            m_Table.PrimaryKey = new DataColumn[] { };
            var details = reservation.GetReservation_DetailsRows();
            int i, count = details.Length;
            decimal oneMinusDiscount = 1 - m_Discount;
            for (i = 0; i < count; ++i)
            {
                // Rows are copied while the table still has the full schema so ItemArray lines up
                // with its columns; the ID columns are removed afterwards.
                m_Table.Rows.Add(details[i].ItemArray);
                // Saved detail prices already include the discount, so dividing by (1 - discount)
                // restores the list price; e.g. 80 saved with 20% off shows as 100.
                if (m_Discount != 0 && oneMinusDiscount != 0)
                    m_Table.Rows[i][Program.Instance.DataSet.Reservation_Details.PriceColumn.ColumnName] = details[i].Price / oneMinusDiscount;
            }
            m_Table.Columns.Remove(Program.Instance.DataSet.Reservation_Details.IDColumn.ColumnName);
            m_Table.Columns.Remove(Program.Instance.DataSet.Reservation_Details.Reservation_IDColumn.ColumnName);
            dgData.DataSource = m_Table;
            lblRoom.Text += reservation.Room_ID;
            dtpStart.SelectedDate = reservation.Reserved_From;
            dtpEnd.SelectedDate = reservation.Reserved_To;
            nudDays.Value = (reservation.Reserved_To - reservation.Reserved_From).Days;
            m_Total = reservation.Price;
            // This equals the gap between the tops of pFields and the grid, so the grid moves up
            // into the hidden fields panel and grows by the same amount.
            int heightDiff = pFields.Height + dgData.Top - pFields.Bottom;
            dgData.Top -= heightDiff;
            dgData.Height += heightDiff;
            dgData.Tag = "OffsetY=15";

            dtpStart.Enabled = false;
            dtpEnd.Enabled = false;
            nudDays.Enabled = false;
            pFields.Visible = false;
            dgData.Enabled = false;

            nudDiscount.Enabled = false;

            btnOK.Enabled = true;
            btnDelete.Visible = true;
            btnCheckInOut.Visible = true;
            // Handlers are detached so the rounded percentage written into nudDiscount does not
            // overwrite the exact m_Discount, and the grid cannot trigger total recalculation.
            dgData.RowsRemoved -= dgData_RowsRemoved;
            nudDiscount.ValueChanged -= nudDiscount_ValueChanged;
            nudDiscount.Value = Math.Round(m_Discount * 100);
            FastUpdateTotal();
        }

        public HotelDataSet.ReservationsRow Reservation
        {
            get { return m_Reservation; }
        }

        public ReservationState ReservationState
        {
            get { return m_ReservationState; }
        }
        protected override void Localize()
        {
            base.Localize();

            // The button caption depends on whether the guests have already checked in.
            if (m_Reservation != null)
                btnCheckInOut.Text = m_Reservation.Started ? VLocalizer.GetString("Check Out") : VLocalizer.GetString("Check In");
        }

        /// <summary>
        /// Returns the nightly price of the first period whose end month and day are on or after
        /// the date, ignoring the year; 0 means no price for that period, -1 means the period has
        /// no end date.
        /// </summary>
        private decimal GetPrice(DateTime date, bool isChild, out string periodName)
        {
            var periods = Program.Instance.DataSet.Periods;
            for (int i = 0, count = periods.Count; i < count; ++i)
            {
                periodName = periods[i].Name;
                object endDate = periods[i][EndDateColumnIndex];
                if (Convert.IsDBNull(endDate))
                    return -1;
                DateTime date2 = Program.IntToDate(periods[i].End_Date);
                if (date.Month < date2.Month ||
                    (date.Month == date2.Month && date.Day <= date2.Day))
                {
                    // Each period owns two price columns, adult then child; e.g. the second period
                    // for a child reads column PriceColumnIndex + 3.
                    int index = i * 2;
                    if (isChild)
                        ++index;
                    object price = m_Room[PriceColumnIndex + index];
                    if (!Convert.IsDBNull(price))
                        return (decimal)price;
                    return 0;
                }
            }
            periodName = string.Empty;
            return 0;
        }

        /// <summary>
        /// Sums one price per night from the start date up to the night before the end date;
        /// btnAdd_Click checks start is before end, so the loop reaches end.
        /// </summary>
        private decimal CalculatePrice(bool isChild)
        {
            DateTime start = dtpStart.SelectedDate.Date,
                end = dtpEnd.SelectedDate.Date;
            decimal price = 0;
            for (var date = start; date != end; date = date.AddDays(1))
            {
                string name;
                decimal p = GetPrice(date, isChild, out name);
                // Zero stands for a failure to callers too, so an error message is shown here and
                // btnAdd_Click simply stops.
                if (p == 0)
                {
                    VMessageBox.ShowError(string.Format(VLocalizer.GetString("Room {0} does not have a price entered for '{1}'!"), m_Room.ID, name));
                    return 0;
                }
                if (p == -1)
                {
                    VMessageBox.ShowError(string.Format(VLocalizer.GetString("'{0}' does not have an end date!"), name));
                    return 0;
                }
                price += p;
            }
            return price;
        }

        /// <summary>
        /// Recomputes m_Total from the rows still present, skipping deleted or detached ones, then
        /// refreshes the three money labels.
        /// </summary>
        private void UpdateTotal()
        {
            int i, count = m_Table.Rows.Count;
            int priceIndex = m_Table.Columns[Program.Instance.DataSet.Reservation_Details.PriceColumn.ColumnName].Ordinal;
            m_Total = 0;
            for (i = 0; i < count; ++i)
            {
                var row = m_Table.Rows[i];
                if (row.RowState != DataRowState.Deleted && row.RowState != DataRowState.Detached)
                    m_Total += (decimal)row[priceIndex];
            }
            // E.g. a total of 200 with m_Discount 0.1 shows sum 200, discount 20 and total 180.
            decimal discountMoney = m_Total * m_Discount;
            lblSum.Text = m_Total.ToString("C");
            lblDiscount.Text = discountMoney.ToString("C");
            lblTotal.Text = (m_Total - discountMoney).ToString("C");
        }

        /// <summary>
        /// Refreshes the labels from m_Total as it stands, for callers that have already adjusted
        /// m_Total themselves.
        /// </summary>
        private void FastUpdateTotal()
        {
            decimal discountMoney = m_Total * m_Discount;
            lblSum.Text = m_Total.ToString("C");
            lblDiscount.Text = discountMoney.ToString("C");
            lblTotal.Text = (m_Total - discountMoney).ToString("C");
        }

        /// <summary>
        /// Checks for any reservation of this room that overlaps the picked period, comparing at
        /// noon because bookings are saved at noon.
        /// </summary>
        private bool IsValidPeriod()
        {
            var view = new DataView(Program.Instance.DataSet.Reservations);
            // Overlap means the existing start is before the new end and the existing end is after
            // the new start; with midnight picks, a stay ending at noon on the 13th does not clash
            // with one starting on the 13th.
            view.RowFilter = string.Format("[{0}] = '{1}' AND [{2}] < #{3:yyyy-MM-dd HH:mm:ss}# AND [{4}] > #{5:yyyy-MM-dd HH:mm:ss}#",
                Program.Instance.DataSet.Reservations.Room_IDColumn.ColumnName,
                m_Room.ID,
                Program.Instance.DataSet.Reservations.Reserved_FromColumn.ColumnName,
                dtpEnd.SelectedDate.AddHours(12),
                Program.Instance.DataSet.Reservations.Reserved_ToColumn.ColumnName,
                dtpStart.SelectedDate.AddHours(12));
            return view.Count == 0;
        }

        #region Event Handlers

        private void dgData_RowsRemoved(object sender, DataGridViewRowsRemovedEventArgs e)
        {
            m_Table.EndInit();
            // Once the last guest is removed the period may be chosen again and there is nothing
            // to save.
            if (dgData.RowCount == 0)
            {
                dtpStart.Enabled = true;
                dtpEnd.Enabled = true;
                nudDays.Enabled = true;
                m_Total = 0;
                btnOK.Enabled = false;
                lblTotal.Text = m_Total.ToString("C");
                return;
            }
            UpdateTotal();
        }

        private void nudDiscount_ValueChanged(object sender, EventArgs e)
        {
            m_Discount = nudDiscount.Value / 100m;
            FastUpdateTotal();
        }

        /// <summary>
        /// Validates the period and guest name, prices the guest and appends the row; the period is
        /// locked after the first guest so every guest is priced over the same nights.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            DateTime start = dtpStart.SelectedDate.Date;
            DateTime end = dtpEnd.SelectedDate.Date;
            if (start >= end)
            {
                VMessageBox.Show(Properties.Resources.frmRoom_SelectPeriod, VLocalizer.GetString("Message"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // Overlap is only checked for the first guest, because the period cannot change
            // afterwards.
            if (dgData.RowCount == 0 && !IsValidPeriod())
            {
                VMessageBox.Show(Properties.Resources.frmRoom_PeriodNotValid, VLocalizer.GetString("Message"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            if (txtName.Text == null || txtName.Text.Trim() == String.Empty)
            {
                VMessageBox.Show(Properties.Resources.frmRoom_EnterName, VLocalizer.GetString("Message"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            bool isChild = chkIsChild.Checked;
            decimal price = CalculatePrice(isChild);
            if (price == 0)
                return;

            m_Table.Rows.Add(new object[] { txtName.Text, isChild, price, txtNote.Text });
            if (dtpStart.Enabled)
            {
                dtpStart.Enabled = false;
                dtpEnd.Enabled = false;
                nudDays.Enabled = false;
            }
            // The new price is added directly, so the full recount in UpdateTotal is not needed.
            m_Total += price;
            FastUpdateTotal();
            btnOK.Enabled = true;
            txtName.Focus();
            txtName.SelectAll();
        }

        /// <summary>
        /// The button's DialogResult is OK, so returning without changing it closes the dialog with
        /// OK.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // A reservation whose guests have checked in cannot be changed here, so the dialog
            // just closes.
            if (m_Reservation != null && m_Reservation.Started)
            {
                DialogResult = DialogResult.Cancel;
                return;
            }
            bool started = false;
            if (dtpStart.SelectedDate.Date <= DateTime.Today)
            {
                if (VMessageBox.ShowQuestion(VLocalizer.GetString("Do the guests check in?")) == DialogResult.Yes)
                {
                    started = true;
                    // An existing reservation is only marked as checked in and saved; nothing else
                    // about it is rewritten.
                    if (m_Reservation != null)
                    {
                        m_Reservation.Started = true;
                        Program.Instance.Database.SaveDataTable(Program.Instance.DataSet.Reservations);
                        return;
                    }
                }
            }
            if (m_Reservation != null)
            {
                DialogResult = DialogResult.Cancel;
                return;
            }
            int i, count = m_Table.Rows.Count;
            int nameIndex = m_Table.Columns[Program.Instance.DataSet.Reservation_Details.NameColumn.ColumnName].Ordinal;
            int childIndex = m_Table.Columns[Program.Instance.DataSet.Reservation_Details.Is_ChildColumn.ColumnName].Ordinal;
            int priceIndex = m_Table.Columns[Program.Instance.DataSet.Reservation_Details.PriceColumn.ColumnName].Ordinal;
            int noteIndex = m_Table.Columns[Program.Instance.DataSet.Reservation_Details.NoteColumn.ColumnName].Ordinal;
            // The first guest's name labels the reservation, dates are stored at noon, and the
            // total is saved before the discount while the discount is saved as a percentage.
            m_Reservation = Program.Instance.DataSet.Reservations.AddReservationsRow(m_Room,
                m_Table.Rows[0][nameIndex].ToString(),
                dtpStart.SelectedDate.Date.AddHours(12),
                dtpEnd.SelectedDate.Date.AddHours(12),
                m_Total,
                (float)(m_Discount * 100),
                DateTime.Now, started,
                false,
                Program.Instance.User,
                null);
            for (i = 0; i < count; ++i)
            {
                var row = m_Table.Rows[i];
                if (row.RowState == DataRowState.Deleted || row.RowState == DataRowState.Detached)
                    continue;
                // Detail prices are stored with the discount applied, which the reservation
                // constructor later reverses.
                Program.Instance.DataSet.Reservation_Details.AddReservation_DetailsRow(m_Reservation,
                    row[nameIndex].ToString(),
                    (bool)row[childIndex],
                    (decimal)row[priceIndex] * (1 - m_Discount),
                    row[noteIndex].ToString());
            }
            // Reservations are saved before the details that refer to them.
            Program.Instance.Database.SaveDataTable(Program.Instance.DataSet.Reservations);
            Program.Instance.Database.SaveDataTable(Program.Instance.DataSet.Reservation_Details);
            m_ReservationState = ReservationState.Added;
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            var dialog = new VPrintDialog();
            dialog.ShowPrint(this);
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (VMessageBox.ShowQuestion(VLocalizer.GetString("Are you sure you want to delete this reservation?")) != DialogResult.Yes)
                return;
            // Only marks the result; the caller performs the deletion based on ReservationState.
            DialogResult = DialogResult.OK;
            m_ReservationState = ReservationState.Deleted;
        }

        private void btnCheckInOut_Click(object sender, EventArgs e)
        {
            // Flips between checked in and checked out; the button closes the dialog with OK.
            m_Reservation.Started = !m_Reservation.Started;
            Program.Instance.Database.SaveDataTable(Program.Instance.DataSet.Reservations);
            m_ReservationState = ReservationState.Modified;
        }

        private void DateTimePicker_SelectedDateChanged(object sender, PropertyChangedEventArgs e)
        {
            int days = (dtpEnd.SelectedDate - dtpStart.SelectedDate).Days;
            // Negative spans are clamped to 0, the day counter's lowest value.
            nudDays.Value = (days < 0) ? 0 : days;
        }

        private void nudDays_ValueChanged(object sender, EventArgs e)
        {
            int days = (int)nudDays.Value;
            // Setting the end date fires SelectedDateChanged, which writes back the same day
            // count, so the two handlers do not keep triggering each other.
            dtpEnd.SelectedDate = dtpStart.SelectedDate.AddDays(days);
        }

        #endregion

    }
}
