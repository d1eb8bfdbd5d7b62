// Stand-in for ThoughtWorks.QRCode.Codec.QRCodeEncoder: the QR symbol is encoded by ZXing.Net and drawn
// QRCodeScale pixels per module in the given colours, without a quiet zone.
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using ZXing;
using ZXing.QrCode.Internal;

namespace ThoughtWorks.QRCode.Codec
{
    public class QRCodeEncoder
    {
        public enum ENCODE_MODE { ALPHA_NUMERIC, NUMERIC, BYTE }

        public enum ERROR_CORRECTION { L, M, Q, H }

        /// <summary>
        /// Encode never reads QRCodeEncodeMode, so ZXing picks the segment mode from the content,
        /// whereas the ThoughtWorks encoder encodes in the mode set here.
        /// </summary>
        public ENCODE_MODE QRCodeEncodeMode { get; set; } = ENCODE_MODE.BYTE;
        public ERROR_CORRECTION QRCodeErrorCorrect { get; set; } = ERROR_CORRECTION.M;
        public int QRCodeVersion { get; set; } = 7;
        public int QRCodeScale { get; set; } = 4;
        public Color QRCodeBackgroundColor { get; set; } = Color.White;
        public Color QRCodeForegroundColor { get; set; } = Color.Black;

        public virtual Bitmap Encode(string content) => Encode(content, Encoding.UTF8);

        public virtual Bitmap Encode(string content, Encoding encoding)
        {
            var level = new[] { ErrorCorrectionLevel.L, ErrorCorrectionLevel.M, ErrorCorrectionLevel.Q, ErrorCorrectionLevel.H }[(int)QRCodeErrorCorrect];
            var hints = new Dictionary<EncodeHintType, object> { { EncodeHintType.CHARACTER_SET, encoding.WebName } };
            if (QRCodeVersion > 0)
                hints[EncodeHintType.QR_VERSION] = QRCodeVersion;
            var matrix = ZXing.QrCode.Internal.Encoder.encode(content, level, hints).Matrix;
            var bmp = new Bitmap(matrix.Width * QRCodeScale, matrix.Height * QRCodeScale);
            using (var g = Graphics.FromImage(bmp))
            using (var fore = new SolidBrush(QRCodeForegroundColor))
            {
                g.Clear(QRCodeBackgroundColor);
                for (int y = 0; y < matrix.Height; y++)
                    for (int x = 0; x < matrix.Width; x++)
                        if (matrix[x, y] == 1)
                            g.FillRectangle(fore, x * QRCodeScale, y * QRCodeScale, QRCodeScale, QRCodeScale);
            }
            return bmp;
        }
    }
}
