/*
 * Shows a Windows Forms clock control that redraws the current long time string once a second.
 * Every instance subscribes to one static timer that ticks every 1000 ms, and each tick calls
 * Invalidate, so OnPaint reads the clock again. OnPaint fills a fixed 144-by-64 pixel box with the
 * stored colour, frames it in ForeColor and writes the time. The appointment, colour and culture
 * properties only store values in fields.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

using Microsoft.VisualBasic;

namespace FirstControl
{
    public class UserClock : Control
    {
        private Color mBackColor;
        private string mAppointmentDetails;
        private System.DateTime mDateOfAppointment;
        public string myVariable;
        private System.ComponentModel.IContainer components;
        private locale _CurrentLocale;
        private CultureInfo ci;

        /// <summary>
        /// UnitedStates is 0 and Britian is set to 2, so Africa follows as 3 and the values are not
        /// contiguous.
        /// </summary>
        public enum locale
        {
            UnitedStates,
            Britian = 2,
            Africa
        }

        /// <summary>
        /// The timer is static, so every instance shares one timer; each constructor adds another
        /// Tick handler and restarts it, and Dispose removes that instance's handler.
        /// </summary>
        static System.Windows.Forms.Timer myTimer = new System.Windows.Forms.Timer();

        /// <summary>
        /// These attributes list the property under Behavior in the designer and write its value
        /// into designer code. The setter only stores the value.
        /// </summary>
        [
            Category("Behavior"),
            DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
            Browsable(true)
        ]
        public locale Culture
        {
            get { return this._CurrentLocale; }
            set { this._CurrentLocale = value; }
        }

        public UserClock()
        {
            // The colour is copied from BackColor once, so later changes to BackColor do not reach
            // painting; only BackGroundColor does.
            mBackColor = this.BackColor;
            mDateOfAppointment = DateAndTime.Now;
            myVariable = "Hello";
            ci = new CultureInfo("EN-us");
            // The shared static timer holds this instance in its Tick list until Dispose.
            myTimer.Tick += new EventHandler(this.TimerEventProcessor);
            // Each new instance sets the same interval and starts the shared timer again, so one
            // tick invalidates every subscribed control.
            myTimer.Interval = 1000;
            myTimer.Start();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            SolidBrush textBrush;
            FontFamily fontFamily;
            Graphics graphics;
            System.Drawing.Font textFont;
            PointF pointF;
            StringFormat stringFormat;
            string clockDisplay = DateAndTime.Now.ToLongTimeString();

            stringFormat = new StringFormat();
            stringFormat.Alignment = StringAlignment.Center;
            stringFormat.LineAlignment = StringAlignment.Center;
            graphics = e.Graphics;
            // The box size is fixed and does not follow the control's Size. The frame is one pixel
            // smaller because a pen rectangle covers width plus one pixels.
            using (SolidBrush backBrush = new SolidBrush(mBackColor))
                graphics.FillRectangle(backBrush, 0, 0, 144, 64);
            using (System.Drawing.Pen framePen = new System.Drawing.Pen(this.ForeColor))
                graphics.DrawRectangle(framePen, 0, 0, 143, 63);
            textBrush = new SolidBrush(Color.Black);
            fontFamily = new FontFamily("Times New Roman");
            textFont = new Font(fontFamily, 24, FontStyle.Regular, GraphicsUnit.Pixel);
            // The text's top-left corner is placed at a fixed point, 10 across and 20 down.
            pointF = new PointF(10.0F, 20.0F);
            graphics.DrawString(clockDisplay, textFont, textBrush, pointF);
            // The font, family and brush are created on every paint and released here. The
            // Graphics belongs to e and is not disposed.
            textFont.Dispose();
            fontFamily.Dispose();
            textBrush.Dispose();
            stringFormat.Dispose();
        }

        protected override void Dispose(bool disposing)
        {
            // A new delegate for the same instance and method compares equal, so this removes the
            // handler added by the constructor.
            if (disposing)
                myTimer.Tick -= new EventHandler(this.TimerEventProcessor);
            base.Dispose(disposing);
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            // Invalidating on resize makes the whole surface repaint at the new size.
            this.Invalidate();
            base.OnSizeChanged(e);
        }

        protected void TimerEventProcessor(System.Object oObject, System.EventArgs eaEventArgs)
        {
            // This only marks the control for repaint; OnPaint runs later from the message loop
            // and reads the time then.
            this.Invalidate();
        }

        public Color BackGroundColor
        {
            get { return this.mBackColor; }
            set { this.mBackColor = value; }
        }

        public string AppointmentDetails
        {
            get
            {
                return this.mAppointmentDetails;
            }
            set
            {
                this.mAppointmentDetails = value;
            }
        }

        /// <summary>
        /// Until it is set, this holds the time at which the constructor ran.
        /// </summary>
        public DateTime DateOfAppointment
        {
            get
            {
                return this.mDateOfAppointment;
            }
            set
            {
                this.mDateOfAppointment = value;
            }
        }
    }
}
