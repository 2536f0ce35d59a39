using System.Collections.Generic;
using System.Drawing;
using EvreRex.Common.Layout;
using Xunit;

namespace EvreRex.TransparentControls.Tests
{
    public class CheckTests
    {
        private static T Option<T>(string name, List<string> events) where T : TCheckBox, new()
        {
            T option = new T();
            option.Name = name;
            option.Size = new Size(160, 30);
            option.Text = "   " + name;
            option.IconPosition = new Point(2, 5);
            option.TextAlignment = Alignment.MiddleRight;
            option.CheckStateChanged += delegate { events.Add(name + "=" + option.Checked); };
            return option;
        }

        /// <summary>
        /// The centre of the 20-pixel icon at (2,5): the dot of a checked radio button.
        /// </summary>
        private static Color IconCentre(TCheckBox option)
        {
            return UI.Paint(option).GetPixel(12, 15);
        }

        [Fact]
        public void CheckingOneRadioButtonOfAGroupClearsTheOthers()
        {
            List<string> events = new List<string>();
            TRadioButton a = Option<TRadioButton>("a", events), b = Option<TRadioButton>("b", events),
                c = Option<TRadioButton>("c", events), other = Option<TRadioButton>("other", events);
            UI.Panel(a, b, c);
            UI.Panel(other);
            a.Checked = true;
            other.Checked = true;
            bool aWhenBReported = true;
            b.CheckStateChanged += delegate { aWhenBReported = a.Checked; };
            events.Clear();

            UI.Touch(b);

            Assert.Equal(new[] { "a=False", "b=True" }, events);
            Assert.False(aWhenBReported);
            Assert.True(b.Checked && other.Checked && !a.Checked && !c.Checked);
            Assert.True(UI.Near(IconCentre(b), Color.Black));
            Assert.True(UI.Near(IconCentre(a), Color.White));
        }

        [Fact]
        public void TouchingACheckedRadioButtonLeavesItChecked()
        {
            List<string> events = new List<string>();
            TRadioButton a = Option<TRadioButton>("a", events);
            UI.Panel(a);
            a.Checked = true;
            events.Clear();

            UI.Touch(a);

            Assert.True(a.Checked);
            Assert.Empty(events);
        }

        [Fact]
        public void TouchingACheckBoxTogglesIt()
        {
            List<string> events = new List<string>();
            TCheckBox box = Option<TCheckBox>("box", events);
            UI.Panel(box);
            int clear = Ink(UI.Paint(box));

            UI.Touch(box);
            Assert.True(box.Checked);
            Assert.True(Ink(UI.Paint(box)) > clear);

            UI.Touch(box);
            Assert.False(box.Checked);
            Assert.Equal(new[] { "box=True", "box=False" }, events);
        }

        /// <summary>
        /// Dark pixels inside the icon at (2,5).
        /// </summary>
        private static int Ink(Bitmap look)
        {
            int count = 0;
            for (int x = 5; x < 20; x++)
                for (int y = 8; y < 23; y++)
                    if (look.GetPixel(x, y).GetBrightness() < 0.5f) count++;
            return count;
        }

        [Fact]
        public void TheIconSitsAtIconPositionElseAtImageAlignment()
        {
            TCheckBox box = new TCheckBox();
            box.Size = new Size(148, 22);
            box.ImageAlignment = Alignment.BottomRight;
            UI.Panel(box);
            Assert.True(UI.Near(UI.Paint(box).GetPixel(137, 11), Color.White));
            Assert.True(UI.Near(UI.Paint(box).GetPixel(10, 11), Color.Yellow));

            box.IconPosition = new Point(2, 1);
            Assert.True(UI.Near(UI.Paint(box).GetPixel(10, 11), Color.White));
            Assert.True(UI.Near(UI.Paint(box).GetPixel(137, 11), Color.Yellow));
        }
    }
}
