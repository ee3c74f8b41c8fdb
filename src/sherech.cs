/*
 * Lists reserve rows by room number in a read-only grid. button3_Click checks textBox1 as an Int32
 * and queries the reserve table through a parameter. It then loads the reader into a DataTable
 * bound to grid and replaces the column headers with display text. Validation failures show a
 * warning and return focus to the text box.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Data.SqlClient;
namespace Hotel
{
    public class sherech : Form
    {
        private DataGridView grid;
        private Button button4;
        private Button button3;
        private TextBox textBox1;
        private Label label1;
        private IContainer components = null;
        public sherech()
        {
            this.InitializeComponent();
        }

        private void button3_Click(object sender, EventArgs e)
        {
            // Empty text is turned away here; any other text that does not parse as an Int32 is
            // turned away on the next lines.
            if (this.textBox1.Text != "")
            {
                int num;
                if (!int.TryParse(this.textBox1.Text, out num))
                {
                    MessageBox.Show("اطلاعات اتاق را تکمیل کنید ", "هشدار");
                    this.textBox1.Focus();
                    return;
                }
                string connectionString = "Data Source=.\\SQLEXPRESS;AttachDbFilename=" + Application.StartupPath + "\\Hotel.mdf;Integrated Security=True;User Instance=True";
                // The filter is roomno >= @roomno, so the grid shows every reservation from the
                // entered room number upward. For example, entering 12 returns rooms 12, 13 and
                // higher, not only room 12. The names end and add are bracketed so SQL does not
                // read them as keywords.
                string text = "select fname,lname,roomno,start,[end],meli,mobile,home,[add] from reserve where roomno >= @roomno";
                SqlConnection selectConnection = new SqlConnection(connectionString);
                SqlCommand selectCommand = new SqlCommand();
                selectCommand.CommandText = text;
                selectCommand.Connection = selectConnection;
                selectCommand.Parameters.AddWithValue("@roomno", num);
                selectConnection.Open();
                SqlDataReader dataReader = selectCommand.ExecuteReader();
                DataTable dataTable = new DataTable("reserve");
                // DataTable.Load reads the reader to the end and copies the rows into the table,
                // so the grid keeps its data after the connection is closed below.
                dataTable.Load(dataReader);
                this.grid.DataSource = dataTable;
                // Each header is looked up by the name used in the select list. This works because
                // binding to the DataTable generates one grid column per selected field. A name
                // missing from the query would make the indexer return null.
                this.grid.Columns["fname"].HeaderText = "نام";
                this.grid.Columns["lname"].HeaderText = "نام خانوادگی";
                this.grid.Columns["meli"].HeaderText = "کد ملی";
                this.grid.Columns["mobile"].HeaderText = "شماره همراه";
                this.grid.Columns["home"].HeaderText = "تلفن منزل";
                this.grid.Columns["add"].HeaderText = "آدرس  ";
                this.grid.Columns["roomno"].HeaderText = "شماره اتاق";
                this.grid.Columns["start"].HeaderText = "شروع رزرو";
                this.grid.Columns["end"].HeaderText = "پایان رزرو";
                selectConnection.Close();
                selectConnection.Dispose();
                selectCommand.Dispose();
            }
            else
            {
                MessageBox.Show("اطلاعات اتاق را تکمیل کنید ", "هشدار");
                this.textBox1.Focus();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
            this.grid = new DataGridView();
            this.button4 = new Button();
            this.button3 = new Button();
            this.textBox1 = new TextBox();
            this.label1 = new Label();
            ((ISupportInitialize)this.grid).BeginInit();
            base.SuspendLayout();
            this.grid.AllowUserToAddRows = false;
            this.grid.AllowUserToDeleteRows = false;
            this.grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader;
            this.grid.BackgroundColor = SystemColors.ButtonFace;
            this.grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grid.Location = new Point(1, 51);
            this.grid.Name = "grid";
            this.grid.ReadOnly = true;
            this.grid.RightToLeft = RightToLeft.Yes;
            this.grid.Size = new Size(395, 151);
            this.grid.TabIndex = 7;
            this.button4.Location = new Point(6, 7);
            this.button4.Name = "button4";
            this.button4.Size = new Size(67, 32);
            this.button4.TabIndex = 6;
            this.button4.Text = "خروج";
            this.button4.UseVisualStyleBackColor = true;
            this.button3.Location = new Point(79, 7);
            this.button3.Name = "button3";
            this.button3.Size = new Size(65, 32);
            this.button3.TabIndex = 5;
            this.button3.Text = "جستجو";
            this.button3.UseVisualStyleBackColor = true;
            this.button3.Click += new EventHandler(this.button3_Click);
            this.textBox1.Location = new Point(172, 14);
            this.textBox1.Name = "textBox1";
            this.textBox1.Size = new Size(100, 20);
            this.textBox1.TabIndex = 8;
            this.label1.AutoSize = true;
            this.label1.Location = new Point(300, 19);
            this.label1.Name = "label1";
            this.label1.Size = new Size(61, 13);
            this.label1.TabIndex = 9;
            this.label1.Text = ":شماره اتاق";
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new Size(400, 213);
            base.Controls.Add(this.label1);
            base.Controls.Add(this.textBox1);
            base.Controls.Add(this.grid);
            base.Controls.Add(this.button4);
            base.Controls.Add(this.button3);
            base.Name = "sherech";
            this.Text = "sherech";
            ((ISupportInitialize)this.grid).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }
    }
}
