/*
 * Checks three behaviours of the UserClock hosted by Form1: a render matches a bitmap drawn
 * separately with the current time, a disposed clock can be garbage-collected, and its timer
 * invalidates it repeatedly. Render and Expected make bitmaps the size of the clock, and Same
 * compares them pixel by pixel.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using FirstControl;
using Xunit;

namespace FirstControl.Tests
{
    /// <summary>
    /// The clock as the example form hosts it, under the X display that the test command provides.
    /// </summary>
    public class UserClockTests
    {
        private static Bitmap Render(Control c)
        {
            var bmp = new Bitmap(c.Width, c.Height);
            c.DrawToBitmap(bmp, new Rectangle(Point.Empty, c.Size));
            return bmp;
        }

        /// <summary>
        /// Redraws the clock's expected picture: the background, a border whose 143x63 outline
        /// stays inside the 144x64 control, and the time at (10, 20) in 24-pixel Times New Roman.
        /// </summary>
        private static Bitmap Expected(UserClock clock, string time)
        {
            var bmp = new Bitmap(clock.Width, clock.Height);
            using (var g = Graphics.FromImage(bmp))
            using (var font = new Font(new FontFamily("Times New Roman"), 24, FontStyle.Regular, GraphicsUnit.Pixel))
            {
                g.Clear(clock.BackColor);
                g.FillRectangle(new SolidBrush(clock.BackGroundColor), 0, 0, 144, 64);
                g.DrawRectangle(new Pen(clock.ForeColor), 0, 0, 143, 63);
                g.DrawString(time, font, Brushes.Black, new PointF(10, 20));
            }
            return bmp;
        }

        /// <summary>
        /// Reads only within a's size, so b must be at least as large; here both come from the
        /// clock's size.
        /// </summary>
        private static bool Same(Bitmap a, Bitmap b)
        {
            for (int x = 0; x < a.Width; x++)
                for (int y = 0; y < a.Height; y++)
                    if (a.GetPixel(x, y) != b.GetPixel(x, y)) return false;
            return true;
        }

        [Fact]
        public void APaintShowsTheCurrentTime()
        {
            using (var form = new FirstControlExample.Form1())
            {
                form.Show();
                var clock = form.Controls.OfType<UserClock>().Single();
                string before, after;
                Bitmap shown;
                // The time is read before and after rendering, and the loop repeats until both
                // readings match, so a render that crosses a second boundary is never compared
                // against the wrong time.
                do
                {
                    before = DateTime.Now.ToLongTimeString();
                    shown = Render(clock);
                    after = DateTime.Now.ToLongTimeString();
                } while (before != after);
                Assert.True(Same(Expected(clock, before), shown));
                // A time the clock can never show must not match, which proves that the drawn text
                // actually changes the pixels being compared.
                Assert.False(Same(Expected(clock, "00:00:00 XX"), shown));
            }
        }

        private static WeakReference DisposedClock()
        {
            var clock = new UserClock();
            clock.Dispose();
            return new WeakReference(clock);
        }

        [Fact]
        public void ADisposedClockIsLeftForTheCollector()
        {
            WeakReference clock = null;
            // The clock is created and disposed in another method on another thread, so no local
            // reference keeps it alive after Join. The second Collect reclaims anything that was
            // held only until its finalizer ran.
            var t = new System.Threading.Thread(() => clock = DisposedClock());
            t.Start();
            t.Join();
            GC.Collect();
            GC.WaitForPendingFinalizers();
            GC.Collect();
            Assert.False(clock.IsAlive);
        }

        [Fact]
        public void TheTimersTickInvalidatesTheClock()
        {
            using (var form = new FirstControlExample.Form1())
            {
                form.Show();
                var clock = form.Controls.OfType<UserClock>().Single();
                int invalidated = 0;
                clock.Invalidated += (s, e) => invalidated++;
                // Timer ticks arrive only while messages are pumped, so the loop calls DoEvents
                // until two invalidations occur or 2.5 seconds pass.
                var until = DateTime.Now.AddSeconds(2.5);
                while (DateTime.Now < until && invalidated < 2)
                {
                    Application.DoEvents();
                    System.Threading.Thread.Sleep(20);
                }
                Assert.True(invalidated >= 2);
            }
        }
    }
}
