/*
 * Hosts the other forms as MDI children behind a right-to-left menu strip. Six handlers each build
 * a fresh instance of one form type (reserve, rooms, edit, delete, vaziat or sherech), set this
 * window as its MdiParent and show it, so repeated clicks open separate copies. One more handler
 * ends the application. The window has a fixed border, opens centred and shows the hotel_bg
 * resource stretched as its background. It also holds generic helpers that number new blank
 * windows, open file dialogs and arrange or close the children.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
namespace Hotel
{
    public class MDIParent2 : Form
    {
        private MenuStrip menuStrip1;
        private ToolStripMenuItem ثبتاتاقToolStripMenuItem;
        private ToolStripMenuItem کرایهاتاقToolStripMenuItem;
        private ToolStripMenuItem ویرایشToolStripMenuItem;
        private ToolStripMenuItem حذفToolStripMenuItem;
        private ToolStripMenuItem جستجوToolStripMenuItem;
        private ToolStripMenuItem تاریخToolStripMenuItem;
        private ToolStripMenuItem شمارهاتاقToolStripMenuItem;
        private ToolStripMenuItem خروجToolStripMenuItem;
        /// <summary>
        /// This control fills the area below the menu but is created with Visible false, so the
        /// picture the user sees comes from the form's BackgroundImage, which is set to the same
        /// resource.
        /// </summary>
        private PictureBox pictureBox1;
        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
        /// <summary>
        /// Six top-level items are built here. The search item has no Click handler of its own and
        /// only opens a dropdown with two entries, which open vaziat and sherech. Layout is
        /// suspended while properties are set and resumed at the end, so the controls are arranged
        /// once.
        /// </summary>
        private void InitializeComponent()
        {
            this.menuStrip1 = new MenuStrip();
            this.ثبتاتاقToolStripMenuItem = new ToolStripMenuItem();
            this.کرایهاتاقToolStripMenuItem = new ToolStripMenuItem();
            this.ویرایشToolStripMenuItem = new ToolStripMenuItem();
            this.حذفToolStripMenuItem = new ToolStripMenuItem();
            this.جستجوToolStripMenuItem = new ToolStripMenuItem();
            this.تاریخToolStripMenuItem = new ToolStripMenuItem();
            this.شمارهاتاقToolStripMenuItem = new ToolStripMenuItem();
            this.خروجToolStripMenuItem = new ToolStripMenuItem();
            this.pictureBox1 = new PictureBox();
            this.menuStrip1.SuspendLayout();
            ((ISupportInitialize)this.pictureBox1).BeginInit();
            base.SuspendLayout();
            this.menuStrip1.Items.AddRange(new ToolStripItem[]
            {
                this.ثبتاتاقToolStripMenuItem,
                this.کرایهاتاقToolStripMenuItem,
                this.ویرایشToolStripMenuItem,
                this.حذفToolStripMenuItem,
                this.جستجوToolStripMenuItem,
                this.خروجToolStripMenuItem
            });
            this.menuStrip1.Location = new Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.RightToLeft = RightToLeft.Yes;
            this.menuStrip1.Size = new Size(819, 24);
            this.menuStrip1.TabIndex = 4;
            this.menuStrip1.Text = "menuStrip1";
            this.ثبتاتاقToolStripMenuItem.Name = "ثبتاتاقToolStripMenuItem";
            this.ثبتاتاقToolStripMenuItem.Size = new Size(58, 20);
            this.ثبتاتاقToolStripMenuItem.Text = "ثبت اتاق";
            this.ثبتاتاقToolStripMenuItem.Click += new EventHandler(this.ثبتاتاقToolStripMenuItem_Click);
            this.کرایهاتاقToolStripMenuItem.Name = "کرایهاتاقToolStripMenuItem";
            this.کرایهاتاقToolStripMenuItem.Size = new Size(63, 20);
            this.کرایهاتاقToolStripMenuItem.Text = "کرایه اتاق";
            this.کرایهاتاقToolStripMenuItem.Click += new EventHandler(this.کرایهاتاقToolStripMenuItem_Click);
            this.ویرایشToolStripMenuItem.Name = "ویرایشToolStripMenuItem";
            this.ویرایشToolStripMenuItem.Size = new Size(52, 20);
            this.ویرایشToolStripMenuItem.Text = "ویرایش";
            this.ویرایشToolStripMenuItem.Click += new EventHandler(this.ویرایشToolStripMenuItem_Click);
            this.حذفToolStripMenuItem.Name = "حذفToolStripMenuItem";
            this.حذفToolStripMenuItem.Size = new Size(42, 20);
            this.حذفToolStripMenuItem.Text = "حذف";
            this.حذفToolStripMenuItem.Click += new EventHandler(this.حذفToolStripMenuItem_Click);
            this.جستجوToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[]
            {
                this.تاریخToolStripMenuItem,
                this.شمارهاتاقToolStripMenuItem
            });
            this.جستجوToolStripMenuItem.Name = "جستجوToolStripMenuItem";
            this.جستجوToolStripMenuItem.Size = new Size(54, 20);
            this.جستجوToolStripMenuItem.Text = "جستجو";
            this.تاریخToolStripMenuItem.Name = "تاریخToolStripMenuItem";
            this.تاریخToolStripMenuItem.Size = new Size(126, 22);
            this.تاریخToolStripMenuItem.Text = "تاریخ";
            this.تاریخToolStripMenuItem.Click += new EventHandler(this.تاریخToolStripMenuItem_Click);
            this.شمارهاتاقToolStripMenuItem.Name = "شمارهاتاقToolStripMenuItem";
            this.شمارهاتاقToolStripMenuItem.Size = new Size(126, 22);
            this.شمارهاتاقToolStripMenuItem.Text = "شماره اتاق";
            this.شمارهاتاقToolStripMenuItem.Click += new EventHandler(this.شمارهاتاقToolStripMenuItem_Click);
            this.خروجToolStripMenuItem.Name = "خروجToolStripMenuItem";
            this.خروجToolStripMenuItem.Size = new Size(43, 20);
            this.خروجToolStripMenuItem.Text = "خروج";
            this.خروجToolStripMenuItem.Click += new EventHandler(this.خروجToolStripMenuItem_Click);
            this.pictureBox1.Dock = DockStyle.Fill;
            this.pictureBox1.Image = Properties.Resources.hotel_bg;
            this.pictureBox1.Visible = false;
            this.BackgroundImage = Properties.Resources.hotel_bg;
            this.pictureBox1.Location = new Point(0, 24);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new Size(819, 526);
            this.pictureBox1.TabIndex = 6;
            this.pictureBox1.TabStop = false;
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            this.BackgroundImageLayout = ImageLayout.Stretch;
            base.ClientSize = new Size(819, 550);
            base.Controls.Add(this.pictureBox1);
            base.Controls.Add(this.menuStrip1);
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            base.IsMdiContainer = true;
            base.Name = "MDIParent2";
            this.RightToLeft = RightToLeft.Yes;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "سیستم مدیریت هتل داری - پنل خدمه";
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            ((ISupportInitialize)this.pictureBox1).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }
        private IContainer components = null;
        /// <summary>
        /// ShowNewForm uses this for window titles. Because it is post-incremented, the first
        /// window is titled "Window 0" and the next "Window 1".
        /// </summary>
        private int childFormNumber = 0;
        public MDIParent2()
        {
            this.InitializeComponent();
        }
        private void ShowNewForm(object sender, EventArgs e)
        {
            Form form = new Form();
            // MdiParent must be set before Show so the new form opens inside this container rather
            // than as a separate top-level window.
            form.MdiParent = this;
            form.Text = "Window " + this.childFormNumber++;
            form.Show();
        }
        private void OpenFile(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog = new OpenFileDialog();
            openFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            openFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*";
            // The branch that reads FileName is reached only on an OK result; cancelling the
            // dialog skips it.
            if (openFileDialog.ShowDialog(this) == DialogResult.OK)
            {
                string text = openFileDialog.FileName;
            }
        }
        private void SaveAsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveFileDialog saveFileDialog = new SaveFileDialog();
            saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            saveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*";
            if (saveFileDialog.ShowDialog(this) == DialogResult.OK)
            {
                string text = saveFileDialog.FileName;
            }
        }
        /// <summary>
        /// This closes only this window, and its MDI children close with it.
        /// خروجToolStripMenuItem_Click ends the whole application instead.
        /// </summary>
        private void ExitToolsStripMenuItem_Click(object sender, EventArgs e)
        {
            base.Close();
        }
        private void CutToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }
        private void CopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }
        private void PasteToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }
        private void ToolBarToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }
        private void StatusBarToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }
        private void CascadeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            base.LayoutMdi(MdiLayout.Cascade);
        }
        private void TileVerticalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            base.LayoutMdi(MdiLayout.TileVertical);
        }
        private void TileHorizontalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            base.LayoutMdi(MdiLayout.TileHorizontal);
        }
        private void ArrangeIconsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            base.LayoutMdi(MdiLayout.ArrangeIcons);
        }
        private void CloseAllToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form[] mdiChildren = base.MdiChildren;
            // With no open children the array is empty and the loop does nothing.
            for (int i = 0; i < mdiChildren.Length; i++)
            {
                Form form = mdiChildren[i];
                form.Close();
            }
        }
        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
        }
        /// <summary>
        /// Every click builds a new reserve form, so two clicks open two independent copies. The
        /// same steps (create, set MdiParent, Show) repeat in the five handlers below with a
        /// different form type each.
        /// </summary>
        private void کرایهاتاقToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new reserve();
            form.MdiParent = this;
            form.Show();
        }
        private void ثبتاتاقToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new rooms();
            form.MdiParent = this;
            form.Show();
        }
        private void ویرایشToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new edit();
            form.MdiParent = this;
            form.Show();
        }
        private void حذفToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new delete();
            form.MdiParent = this;
            form.Show();
        }
        private void تاریخToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new vaziat();
            form.MdiParent = this;
            form.Show();
        }
        private void شمارهاتاقToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Form form = new sherech();
            form.MdiParent = this;
            form.Show();
        }
        private void خروجToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Application.Exit stops the message loop for every open form, not just this window.
            Application.Exit();
        }
    }
}
