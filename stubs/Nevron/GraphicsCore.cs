// Stand-in for Nevron.GraphicsCore (Nevron's drawing types): the sizes, colours and fills that the
// parts' designers set on Nevron elements, kept as values.
namespace Nevron.GraphicsCore
{
    public struct NSize
    {
        public NSize(float width, float height) { Width = width; Height = height; }
        public float Width { get; set; }
        public float Height { get; set; }
    }

    public struct NArgbColor
    {
        public NArgbColor(byte a, byte r, byte g, byte b) { A = a; R = r; G = g; B = b; }
        public byte A { get; }
        public byte R { get; }
        public byte G { get; }
        public byte B { get; }
        public System.Drawing.Color ToColor() => System.Drawing.Color.FromArgb(A, R, G, B);
    }

    public class NColorFillStyle
    {
        public NColorFillStyle(NArgbColor color) { Color = color; }
        public NArgbColor Color { get; set; }
    }
}
