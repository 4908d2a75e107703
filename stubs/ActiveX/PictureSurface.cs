// Stand-in drawing surface (renderer) for the list control's MPicture, drawn with System.Drawing.
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Quadetro;
using IPictureDisp = stdole.IPictureDisp;

namespace ActiveX
{
    /// <summary>
    /// Draws into an offscreen bitmap the size of the area being painted, so that Point can read
    /// back what was drawn; the control copies <see cref="Bitmap"/> to the screen when painting ends.
    /// Coordinates are pixels, colours OLE colours.
    /// </summary>
    internal sealed class PictureSurface : MPicture, IDisposable
    {
        private readonly Graphics graphics;
        private readonly Font font;
        private readonly Color back;
        private readonly Color fore;
        private PointF last;

        internal PictureSurface(Size size, Font font, Color back, Color fore)
        {
            Bitmap = new Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height));
            graphics = Graphics.FromImage(Bitmap);
            this.font = font;
            this.back = back;
            this.fore = fore;
            Cls();
        }

        internal Bitmap Bitmap { get; }

        public void Dispose()
        {
            graphics.Dispose();
            Bitmap.Dispose();
        }

        public void Cls()
        {
            graphics.Clear(back);
            last = PointF.Empty;
        }

        /// <summary>Flags: bit 0 draws a box ("B"), bit 1 fills it ("BF"); 0 draws a line.</summary>
        public void Line(int Flags, float X1, float Y1, float X2, float Y2, uint Color)
        {
            Color c = Ole(Color);
            if ((Flags & 3) == 0)
            {
                using (Pen pen = new Pen(c))
                    graphics.DrawLine(pen, X1, Y1, X2, Y2);
            }
            else
            {
                float x = Math.Min(X1, X2), y = Math.Min(Y1, Y2), w = Math.Abs(X2 - X1), h = Math.Abs(Y2 - Y1);
                if ((Flags & 2) != 0)
                {
                    using (Brush brush = new SolidBrush(c))
                        graphics.FillRectangle(brush, x, y, w + 1, h + 1);
                }
                else
                {
                    using (Pen pen = new Pen(c))
                        graphics.DrawRectangle(pen, x, y, w, h);
                }
            }
            last = new PointF(X2, Y2);
        }

        /// <summary>
        /// An ellipse of the given radius whose height is scaled by Aspect (0 means 1); Start and
        /// End in radians, counter-clockwise, draw an arc unless both are 0.
        /// </summary>
        public void Circle(int Step, float X, float Y, float Radius, uint Color, float Start, float End, float Aspect)
        {
            PointF centre = Step != 0 ? new PointF(last.X + X, last.Y + Y) : new PointF(X, Y);
            float rx = Radius, ry = Radius * (Aspect == 0 ? 1 : Aspect);
            RectangleF box = new RectangleF(centre.X - rx, centre.Y - ry, 2 * rx, 2 * ry);
            using (Pen pen = new Pen(Ole(Color)))
            {
                if (Start == 0 && End == 0)
                {
                    graphics.DrawEllipse(pen, box);
                }
                else
                {
                    double start = Math.Abs(Start), end = Math.Abs(End);
                    if (end < start)
                        end += 2 * Math.PI;
                    graphics.DrawArc(pen, box, (float)(-end * 180 / Math.PI), (float)((end - start) * 180 / Math.PI));
                }
            }
            last = centre;
        }

        public void PSet(int Step, float X, float Y, uint Color)
        {
            last = Step != 0 ? new PointF(last.X + X, last.Y + Y) : new PointF(X, Y);
            using (Brush brush = new SolidBrush(Ole(Color)))
                graphics.FillRectangle(brush, (float)Math.Floor(last.X), (float)Math.Floor(last.Y), 1, 1);
        }

        /// <summary>The colour at a pixel, or 0xFFFFFFFF (-1) outside the surface.</summary>
        public uint Point(float X, float Y)
        {
            int x = (int)Math.Floor(X), y = (int)Math.Floor(Y);
            if (x < 0 || y < 0 || x >= Bitmap.Width || y >= Bitmap.Height)
                return uint.MaxValue;
            return (uint)ColorTranslator.ToOle(Bitmap.GetPixel(x, y));
        }

        public float TextHeight(string String)
        {
            return TextRenderer.MeasureText(graphics, String ?? "", font, Size.Empty, TextFormatFlags.NoPadding).Height;
        }

        public float TextWidth(string String)
        {
            return TextRenderer.MeasureText(graphics, String ?? "", font, Size.Empty, TextFormatFlags.NoPadding).Width;
        }

        public void DrawText(string text, float X1, float Y1, float X2, float Y2, TextOutFlags Flags)
        {
            // TextOutFlags holds the Win32 DT_ values, which TextFormatFlags shares bit for bit.
            TextFormatFlags flags = (TextFormatFlags)Flags | TextFormatFlags.NoPadding;
            Rectangle r = Rectangle.FromLTRB((int)Math.Min(X1, X2), (int)Math.Min(Y1, Y2), (int)Math.Max(X1, X2), (int)Math.Max(Y1, Y2));
            TextRenderer.DrawText(graphics, text ?? "", font, r, fore, flags);
        }

        /// <summary>
        /// Draws the picture when it is also a System.Drawing.Image (a picture that is only a COM
        /// IPictureDisp cannot be drawn here). Width1/Height1 size the target, X2/Y2/Width2/Height2
        /// pick the source part; missing ones mean the whole picture at its natural size.
        /// </summary>
        public void PaintPicture(IPictureDisp Picture, float X1, float Y1, ref object Width1, ref object Height1,
            ref object X2, ref object Y2, ref object Width2, ref object Height2, ref object Opcode)
        {
            Image image = (object)Picture as Image;
            if (image == null)
                return;
            float sx = Optional(X2) ?? 0, sy = Optional(Y2) ?? 0;
            RectangleF source = new RectangleF(sx, sy, Optional(Width2) ?? image.Width - sx, Optional(Height2) ?? image.Height - sy);
            RectangleF target = new RectangleF(X1, Y1, Optional(Width1) ?? source.Width, Optional(Height1) ?? source.Height);
            graphics.DrawImage(image, target, source, GraphicsUnit.Pixel);
        }

        private static float? Optional(object value)
        {
            if (value == null || value is Missing || value is DBNull)
                return null;
            return Convert.ToSingle(value);
        }

        private static Color Ole(uint color)
        {
            return ColorTranslator.FromOle((int)color);
        }
    }
}
