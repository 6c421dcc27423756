// Stand-in for Visual Basic PowerPacks, which can't be had here: the line shape that the forms'
// designers use, drawn by the container that holds it.
namespace Microsoft.VisualBasic.PowerPacks
{
    using System.Collections.Generic;
    using System.Drawing;
    using System.Windows.Forms;

    public abstract class Shape
    {
        public string Name { get; set; }

        public Color BorderColor { get; set; }

        internal abstract void Draw(Graphics graphics);

        internal abstract void Scale(float dx, float dy);
    }

    public class LineShape : Shape
    {
        public int X1 { get; set; }

        public int Y1 { get; set; }

        public int X2 { get; set; }

        public int Y2 { get; set; }

        internal override void Draw(Graphics graphics)
        {
            using (Pen pen = new Pen(this.BorderColor))
            {
                graphics.DrawLine(pen, this.X1, this.Y1, this.X2, this.Y2);
            }
        }

        internal override void Scale(float dx, float dy)
        {
            this.X1 = (int)(this.X1 * dx);
            this.X2 = (int)(this.X2 * dx);
            this.Y1 = (int)(this.Y1 * dy);
            this.Y2 = (int)(this.Y2 * dy);
        }
    }

    public class ShapeContainer : UserControl
    {
        public List<Shape> Shapes { get; } = new List<Shape>();

        /// <summary>
        /// Shapes scale with the form, as the controls around them do.
        /// </summary>
        protected override void ScaleCore(float dx, float dy)
        {
            base.ScaleCore(dx, dy);
            foreach (Shape shape in this.Shapes)
            {
                shape.Scale(dx, dy);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (Shape shape in this.Shapes)
            {
                shape.Draw(e.Graphics);
            }
        }
    }
}
