using System.Drawing;
using System.Windows.Forms;

namespace LanreMex
{
    /// <summary>
    /// A panel that draws a one-pixel border in BorderColor around its client area.
    /// </summary>
    public class VATBoxPanel : Panel
    {
        private Color _borderColor = Color.Black;

        public Color BorderColor
        {
            get { return _borderColor; }
            set
            {
                _borderColor = value;
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen = new Pen(BorderColor))
            {
                e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
            }
        }
    }
}
