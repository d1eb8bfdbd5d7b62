// Stand-in for iTextSharp's iTextSharp.text.pdf.Barcode128 and Barcode39 (CreateDrawingImage only): the symbol is
// encoded by ZXing.Net and drawn one pixel per module, BarHeight pixels high, without text or quiet zone, as
// iTextSharp draws it.
using System.Collections.Generic;
using System.Drawing;
using ZXing;
using ZXing.OneD;

namespace iTextSharp.text.pdf
{
    public abstract class Barcode
    {
        public string Code { get; set; } = "";
        public float BarHeight { get; set; } = 24;
        public bool StartStopText { get; set; } = true;

        protected abstract Writer Writer { get; }
        protected abstract BarcodeFormat Format { get; }

        public Image CreateDrawingImage(Color foreground, Color background)
        {
            var hints = new Dictionary<EncodeHintType, object> { { EncodeHintType.MARGIN, 0 } };
            var bars = Writer.encode(Code, Format, 0, 0, hints);
            int height = (int)BarHeight;
            var bmp = new Bitmap(bars.Width, height);
            using (var g = Graphics.FromImage(bmp))
            using (var fore = new SolidBrush(foreground))
            {
                g.Clear(background);
                for (int x = 0; x < bars.Width; x++)
                    if (bars[x, 0])
                        g.FillRectangle(fore, x, 0, 1, height);
            }
            return bmp;
        }
    }

    public class Barcode128 : Barcode
    {
        protected override Writer Writer => new Code128Writer();
        protected override BarcodeFormat Format => BarcodeFormat.CODE_128;
    }

    public class Barcode39 : Barcode
    {
        protected override Writer Writer => new Code39Writer();
        protected override BarcodeFormat Format => BarcodeFormat.CODE_39;
    }
}
