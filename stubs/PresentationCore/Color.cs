// Stand-in for WPF's PresentationCore, which Mono lacks: System.Windows.Media.Color and
// ColorConverter.ConvertFromString, only as TLiB, the service (009) and the model (005) use them.
// Its data contract matches the proxy's Color in 005. It is copied next to the binaries that run
// under Mono (see PresentationCore.targets) and never compiled against.
using System.Globalization;
using System.Runtime.Serialization;

namespace System.Windows.Media
{
    /// <summary>
    /// An sRGB colour with alpha. The Sc members give the same colour as scRGB floats (0 to 1).
    /// </summary>
    [DataContract(Name = "Color", Namespace = "http://schemas.datacontract.org/2004/07/System.Windows.Media")]
    public struct Color
    {
        private byte a, r, g, b;

        public static Color FromArgb(byte a, byte r, byte g, byte b)
        {
            return new Color { a = a, r = r, g = g, b = b };
        }

        public static Color FromRgb(byte r, byte g, byte b)
        {
            return FromArgb(255, r, g, b);
        }

        [DataMember] public byte A { get { return a; } set { a = value; } }
        [DataMember] public byte R { get { return r; } set { r = value; } }
        [DataMember] public byte G { get { return g; } set { g = value; } }
        [DataMember] public byte B { get { return b; } set { b = value; } }
        [DataMember] public float ScA { get { return a / 255f; } set { a = ToByte(value); } }
        [DataMember] public float ScR { get { return ToLinear(r); } set { r = ToByte(FromLinear(value)); } }
        [DataMember] public float ScG { get { return ToLinear(g); } set { g = ToByte(FromLinear(value)); } }
        [DataMember] public float ScB { get { return ToLinear(b); } set { b = ToByte(FromLinear(value)); } }

        private static float ToLinear(byte value)
        {
            double c = value / 255.0;
            return (float)(c <= 0.04045 ? c / 12.92 : Math.Pow((c + 0.055) / 1.055, 2.4));
        }

        private static float FromLinear(float value)
        {
            return (float)(value <= 0.0031308 ? value * 12.92 : 1.055 * Math.Pow(value, 1 / 2.4) - 0.055);
        }

        private static byte ToByte(float value)
        {
            return (byte)Math.Round(Math.Max(0f, Math.Min(1f, value)) * 255);
        }
    }

    public sealed class ColorConverter
    {
        /// <summary>
        /// Reads "#RRGGBB" (opaque) or "#AARRGGBB" into a boxed Color; other text throws FormatException.
        /// </summary>
        public static object ConvertFromString(string value)
        {
            if (value == null) throw new ArgumentNullException("value");
            string text = value.Trim();
            uint argb;
            if (!text.StartsWith("#") || (text.Length != 7 && text.Length != 9)
                || !uint.TryParse(text.Substring(1), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, out argb))
                throw new FormatException("Token is not valid: " + value);
            if (text.Length == 7) argb |= 0xFF000000;
            return Color.FromArgb((byte)(argb >> 24), (byte)(argb >> 16), (byte)(argb >> 8), (byte)argb);
        }
    }
}
