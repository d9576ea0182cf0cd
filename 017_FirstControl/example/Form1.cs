/*
 * Shows one UserClock at a fixed position and size as the application's main window, with its
 * layout set before the message loop starts.
 */
using System;
using System.Windows.Forms;

namespace FirstControlExample
{
    /// <summary>
    /// Example host for the UserClock control, which repaints itself with the time every second.
    /// </summary>
    public class Form1 : Form
    {
        private FirstControl.UserClock userClock1;

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            Application.Run(new Form1());
        }

        public Form1()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.userClock1 = new FirstControl.UserClock();
            this.SuspendLayout();
            //
            // userClock1
            //
            this.userClock1.Location = new System.Drawing.Point(24, 24);
            this.userClock1.Name = "userClock1";
            this.userClock1.Size = new System.Drawing.Size(144, 64);
            this.userClock1.TabIndex = 0;
            //
            // Form1
            //
            this.ClientSize = new System.Drawing.Size(192, 112);
            this.Controls.Add(this.userClock1);
            this.Name = "Form1";
            this.Text = "User Clock";
            this.ResumeLayout(false);
        }
    }
}
