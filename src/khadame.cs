/*
 * Inserts one row into the khadame table from the text boxes on a small data-entry form. button4
 * first checks that txmeli parses as an Int32. It then opens a connection to Hotel.mdf in the
 * application folder, runs a parameterized insert and reports success. button5 closes the form
 * without saving; since ControlBox is false the title bar shows no close button, leaving button5
 * as the on-form way out.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
namespace Hotel
{
    public class khadame : Form
    {
        private Button button4;
        private TextBox txhome;
        private Label label15;
        private TextBox txmeli;
        private Label label16;
        private TextBox txlname;
        private Label label17;
        private TextBox txfname;
        private Label label18;
        private Button button5;
        private TextBox textBox1;
        private Label label1;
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
            this.button4 = new Button();
            this.txhome = new TextBox();
            this.label15 = new Label();
            this.txmeli = new TextBox();
            this.label16 = new Label();
            this.txlname = new TextBox();
            this.label17 = new Label();
            this.txfname = new TextBox();
            this.label18 = new Label();
            this.button5 = new Button();
            this.textBox1 = new TextBox();
            this.label1 = new Label();
            base.SuspendLayout();
            this.button4.Location = new Point(53, 30);
            this.button4.Name = "button4";
            this.button4.Size = new Size(81, 31);
            this.button4.TabIndex = 32;
            this.button4.Text = "ثبت";
            this.button4.UseVisualStyleBackColor = true;
            this.button4.Click += new EventHandler(this.button4_Click);
            this.txhome.Location = new Point(211, 117);
            this.txhome.Name = "txhome";
            this.txhome.Size = new Size(100, 20);
            this.txhome.TabIndex = 24;
            this.label15.AutoSize = true;
            this.label15.Location = new Point(317, 120);
            this.label15.Name = "label15";
            this.label15.RightToLeft = RightToLeft.Yes;
            this.label15.Size = new Size(56, 13);
            this.label15.TabIndex = 30;
            this.label15.Text = "تلفن منزل :";
            this.txmeli.Location = new Point(211, 90);
            this.txmeli.Name = "txmeli";
            this.txmeli.Size = new Size(100, 20);
            this.txmeli.TabIndex = 22;
            this.label16.AutoSize = true;
            this.label16.Location = new Point(317, 93);
            this.label16.Name = "label16";
            this.label16.RightToLeft = RightToLeft.Yes;
            this.label16.Size = new Size(60, 13);
            this.label16.TabIndex = 27;
            this.label16.Text = "کد پرسنلی:";
            this.txlname.Location = new Point(211, 63);
            this.txlname.Name = "txlname";
            this.txlname.Size = new Size(100, 20);
            this.txlname.TabIndex = 21;
            this.label17.AutoSize = true;
            this.label17.Location = new Point(317, 66);
            this.label17.Name = "label17";
            this.label17.RightToLeft = RightToLeft.Yes;
            this.label17.Size = new Size(72, 13);
            this.label17.TabIndex = 23;
            this.label17.Text = "نام خانوادگی:";
            this.txfname.Location = new Point(211, 36);
            this.txfname.Name = "txfname";
            this.txfname.Size = new Size(100, 20);
            this.txfname.TabIndex = 19;
            this.label18.AutoSize = true;
            this.label18.Location = new Point(317, 39);
            this.label18.Name = "label18";
            this.label18.RightToLeft = RightToLeft.Yes;
            this.label18.Size = new Size(26, 13);
            this.label18.TabIndex = 20;
            this.label18.Text = "نام :";
            this.button5.Location = new Point(53, 79);
            this.button5.Name = "button5";
            this.button5.Size = new Size(81, 31);
            this.button5.TabIndex = 38;
            this.button5.Text = "انصراف";
            this.button5.UseVisualStyleBackColor = true;
            this.button5.Click += new EventHandler(this.button5_Click);
            this.textBox1.Location = new Point(30, 148);
            this.textBox1.Name = "textBox1";
            this.textBox1.Size = new Size(281, 20);
            this.textBox1.TabIndex = 39;
            this.label1.AutoSize = true;
            this.label1.Location = new Point(317, 151);
            this.label1.Name = "label1";
            this.label1.RightToLeft = RightToLeft.Yes;
            this.label1.Size = new Size(96, 13);
            this.label1.TabIndex = 40;
            this.label1.Text = "توضیحات محل کار :";
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new Size(419, 223);
            base.ControlBox = false;
            base.Controls.Add(this.textBox1);
            base.Controls.Add(this.label1);
            base.Controls.Add(this.button5);
            base.Controls.Add(this.button4);
            base.Controls.Add(this.txhome);
            base.Controls.Add(this.label15);
            base.Controls.Add(this.txmeli);
            base.Controls.Add(this.label16);
            base.Controls.Add(this.txlname);
            base.Controls.Add(this.label17);
            base.Controls.Add(this.txfname);
            base.Controls.Add(this.label18);
            base.Name = "khadame";
            base.RightToLeft = RightToLeft.No;
            this.RightToLeftLayout = true;
            this.Text = "khadame";
            base.Load += new EventHandler(this.khadame_Load);
            base.ResumeLayout(false);
            base.PerformLayout();
        }
        private IContainer components = null;
        public khadame()
        {
            this.InitializeComponent();
        }

        private void button4_Click(object sender, EventArgs e)
        {
            int id;
            // Empty text, letters and values outside the Int32 range are all rejected before any
            // connection is opened, so a non-numeric id never reaches the database.
            if (!int.TryParse(this.txmeli.Text, out id))
            {
                MessageBox.Show("کد پرسنلی باید عدد باشد", "هشدار");
                return;
            }
            SqlConnection sqlConnection = new SqlConnection();
            // User Instance attaches Hotel.mdf from the executable's folder, so the database file
            // has to sit next to the program.
            sqlConnection.ConnectionString = "Data Source=.\\SQLEXPRESS;AttachDbFilename=" + Application.StartupPath + "\\Hotel.mdf;Integrated Security=True;User Instance=True";
            sqlConnection.Open();
            SqlCommand sqlCommand = new SqlCommand();
            sqlCommand.Connection = sqlConnection;
            // Values are mapped to columns as follows: txmeli goes to id, txfname to name, txlname
            // to family, txhome to code and textBox1 to post. Apart from id, the fields are passed
            // as raw strings, including empty ones.
            sqlCommand.CommandText = "insert into khadame(id,name,family,code,post) values(@id,@name,@family,@code,@post)";
            sqlCommand.Parameters.AddWithValue("@id", id);
            sqlCommand.Parameters.AddWithValue("@name", this.txfname.Text);
            sqlCommand.Parameters.AddWithValue("@family", this.txlname.Text);
            sqlCommand.Parameters.AddWithValue("@code", this.txhome.Text);
            sqlCommand.Parameters.AddWithValue("@post", this.textBox1.Text);
            sqlCommand.ExecuteNonQuery();
            sqlConnection.Close();
            MessageBox.Show("اطلاعات با موفقیت ذخیره شد");
        }

        private void khadame_Load(object sender, EventArgs e)
        {
        }

        private void button5_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
