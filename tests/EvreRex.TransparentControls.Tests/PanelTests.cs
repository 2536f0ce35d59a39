using System.Drawing;
using EvreRex.TransparentControls.Primitives;
using Xunit;

namespace EvreRex.TransparentControls.Tests
{
    public class PanelTests
    {
        /// <summary>
        /// Controls paint in the order the windowing system gives; a label in a TPanelVista gets
        /// the panel's box behind it even when it paints first.
        /// </summary>
        [Fact]
        public void PanelsDrawTheirBoxesAndShapesOverTheirParentAndUnderTheirChildren()
        {
            TransparentPanel shapes = new TransparentPanel();
            shapes.Bounds = new Rectangle(10, 10, 100, 60);
            shapes.BackgroundOpacityPercent = 100;
            shapes.GradientBackground.Color1 = shapes.GradientBackground.Color2 = Color.Green;
            shapes.GradientBackground.Color3 = shapes.GradientBackground.Color4 = Color.Green;
            FilledEllipse dot = new FilledEllipse();
            dot.Bounds = new Rectangle(40, 20, 20, 20);
            dot.Color = Color.Red;
            shapes.Primitives.Add(dot);

            TPanelVista vista = new TPanelVista();
            vista.Bounds = new Rectangle(150, 10, 200, 100);
            vista.GradientBackground.Color1 = vista.GradientBackground.Color4 = Color.Blue;
            TLabel label = new TLabel();
            label.Bounds = new Rectangle(20, 20, 100, 40);
            label.BackColor = Color.Transparent;
            label.Text = "Flow";
            vista.Controls.Add(label);

            UI.Panel(vista, shapes);

            // The label paints before the panel beneath has built its buffer.
            Assert.True(UI.Near(UI.Paint(label).GetPixel(90, 5), Color.Blue));
            Bitmap look = UI.Paint(shapes);
            Assert.True(UI.Near(look.GetPixel(50, 30), Color.Red));
            Assert.True(UI.Near(look.GetPixel(10, 50), Color.Green));
        }
    }
}
