// Stand-in for Microsoft.VisualBasic.PowerPacks' ShapeContainer, Shape and LineShape (VB Power
// Packs line and shape controls): the container is a transparent control that draws the lines it
// holds, and redraws when a line moves or is shown or hidden.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    public abstract class Shape
    {
        bool visible = true;

        public string Name { get; set; }
        public ShapeContainer Parent { get; internal set; }

        public bool Visible
        {
            get => visible;
            set { visible = value; Parent?.Invalidate(); }
        }

        internal abstract void Draw(Graphics g);
    }

    public class LineShape : Shape
    {
        int x1, y1, x2, y2;

        public int X1 { get => x1; set { x1 = value; Parent?.Invalidate(); } }
        public int Y1 { get => y1; set { y1 = value; Parent?.Invalidate(); } }
        public int X2 { get => x2; set { x2 = value; Parent?.Invalidate(); } }
        public int Y2 { get => y2; set { y2 = value; Parent?.Invalidate(); } }

        internal override void Draw(Graphics g)
        {
            g.DrawLine(SystemPens.WindowText, x1, y1, x2, y2);
        }
    }

    public class ShapeCollection
    {
        readonly ShapeContainer owner;
        readonly List<Shape> shapes = new List<Shape>();

        internal ShapeCollection(ShapeContainer owner) { this.owner = owner; }

        internal IEnumerable<Shape> Items => shapes;

        public void AddRange(Shape[] items)
        {
            foreach (var s in items)
            {
                s.Parent = owner;
                shapes.Add(s);
            }
            owner.Invalidate();
        }
    }

    public class ShapeContainer : UserControl
    {
        public ShapeContainer()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer, true);
            BackColor = Color.Transparent;
            Shapes = new ShapeCollection(this);
        }

        public ShapeCollection Shapes { get; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var s in Shapes.Items)
                if (s.Visible) s.Draw(e.Graphics);
        }
    }
}
