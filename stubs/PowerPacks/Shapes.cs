// Stand-in for Microsoft.VisualBasic.PowerPacks' ShapeContainer, Shape and LineShape (VB Power
// Packs line and shape controls): the container draws the lines it holds on its parent, under the
// parent's other controls (a control of its own would hide the controls the code adds later, as Mono
// draws no sibling through a transparent control), and redraws when a line moves or is shown or hidden.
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
            set { visible = value; Parent?.ShapesChanged(); }
        }

        internal abstract void Draw(Graphics g);
    }

    public class LineShape : Shape
    {
        int x1, y1, x2, y2;

        public int X1 { get => x1; set { x1 = value; Parent?.ShapesChanged(); } }
        public int Y1 { get => y1; set { y1 = value; Parent?.ShapesChanged(); } }
        public int X2 { get => x2; set { x2 = value; Parent?.ShapesChanged(); } }
        public int Y2 { get => y2; set { y2 = value; Parent?.ShapesChanged(); } }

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
            owner.ShapesChanged();
        }
    }

    public class ShapeContainer : UserControl
    {
        Control host;

        public ShapeContainer()
        {
            Shapes = new ShapeCollection(this);
            Visible = false;
        }

        public ShapeCollection Shapes { get; }

        // never shown as a window of its own: its lines are painted by the parent
        protected override void SetVisibleCore(bool value) { base.SetVisibleCore(false); }

        protected override void OnParentChanged(System.EventArgs e)
        {
            base.OnParentChanged(e);
            if (host != null) host.Paint -= PaintOnHost;
            host = Parent;
            if (host != null) host.Paint += PaintOnHost;
            ShapesChanged();
        }

        internal void ShapesChanged() { host?.Invalidate(); }

        void PaintOnHost(object sender, PaintEventArgs e)
        {
            var state = e.Graphics.Save();
            e.Graphics.TranslateTransform(Left, Top);
            foreach (var s in Shapes.Items)
                if (s.Visible) s.Draw(e.Graphics);
            e.Graphics.Restore(state);
        }
    }
}
