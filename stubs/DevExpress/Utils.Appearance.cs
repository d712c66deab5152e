// Stand-in for the DevExpress WinForms controls (DevExpress.Utils): members that part 149 calls.
using System.Drawing;

namespace DevExpress.Utils
{
    public partial class AppearanceObject
    {
        /// <summary>Draws text in bounds with the font, brush and format given (a custom-drawn grid cell).</summary>
        public void DrawString(Drawing.GraphicsCache cache, string text, Rectangle bounds, Font font, Brush brush, StringFormat format)
        {
            cache.Graphics.DrawString(text ?? "", font ?? GetFont(), brush, bounds, format);
        }
    }
}
