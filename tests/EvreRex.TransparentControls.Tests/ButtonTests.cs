using System.Collections.Generic;
using System.Drawing;
using Xunit;

namespace EvreRex.TransparentControls.Tests
{
    public class ButtonTests
    {
        private static TVistaButton RedButton()
        {
            TVistaButton button = new TVistaButton();
            button.Size = new Size(120, 50);
            button.Radius = 10;
            button.GradientBackground.Color1 = button.GradientBackground.Color4 = Color.Red;
            button.GradientBackgroundFocused.Color1 = button.GradientBackgroundFocused.Color4 = Color.Red;
            button.GradientBackgroundPressed.Color1 = button.GradientBackgroundPressed.Color4 = Color.Blue;
            button.Text = "OK";
            return button;
        }

        [Fact]
        public void ClickingAButtonShowsThePressedLookAndRaisesClick()
        {
            TVistaButton button = RedButton();
            UI.Panel(button);
            int clicks = 0;
            button.Click += delegate { clicks++; };

            UI.Down(button, 60, 25);
            Assert.True(UI.Near(UI.Paint(button).GetPixel(20, 40), Color.Blue));
            Assert.Equal(0, clicks);

            UI.Up(button, 60, 25);
            Assert.Equal(1, clicks);
            Bitmap look = UI.Paint(button);
            Assert.True(UI.Near(look.GetPixel(20, 40), Color.Red));
            // The rounded corner shows the panel behind the button.
            Assert.True(UI.Near(look.GetPixel(0, 0), Color.Yellow));
        }

        [Fact]
        public void APressEndingOutsideOrOnADisabledButtonGivesNoClick()
        {
            TVistaButton button = RedButton();
            UI.Panel(button);
            int clicks = 0;
            button.Click += delegate { clicks++; };

            UI.Down(button, 60, 25);
            UI.Up(button, 200, 25);
            button.Enabled = false;
            UI.Touch(button);

            Assert.Equal(0, clicks);
            Assert.True(UI.Near(UI.Paint(button).GetPixel(20, 40), Color.Red));
        }

        private static TImageButton ImageButton(string normal, string pressed)
        {
            TImageButton button = new TImageButton();
            button.Size = new Size(48, 48);
            button.ImageFileNormal = normal;
            button.ImageFilePressed = pressed;
            button.StretchImage = true;
            UI.Panel(button);
            return button;
        }

        [Fact]
        public void PressingAnImageButtonShowsThePressedImage()
        {
            TImageButton button = ImageButton(UI.Png("test-normal.png", Color.Red), UI.Png("test-pressed.png", Color.Blue));
            List<string> events = new List<string>();
            button.MouseDown += delegate { events.Add("down"); };
            button.MouseUp += delegate { events.Add("up"); };
            button.Click += delegate { events.Add("click"); };

            UI.Down(button, 24, 24);
            Assert.True(UI.Near(UI.Paint(button).GetPixel(40, 40), Color.Blue));
            UI.Up(button, 24, 24);
            Assert.True(UI.Near(UI.Paint(button).GetPixel(40, 40), Color.Red));
            Assert.Equal(new[] { "down", "up", "click" }, events);
        }

        [Fact]
        public void WithoutAPressedImageTheNormalImageStaysWhilePressed()
        {
            TImageButton button = ImageButton(UI.Png("test-normal.png", Color.Red), "");
            UI.Down(button, 24, 24);
            Assert.True(UI.Near(UI.Paint(button).GetPixel(40, 40), Color.Red));
        }

        [Fact]
        public void AnUnstretchedImageKeepsItsSizeAtItsAlignment()
        {
            TImageButton button = ImageButton(UI.Png("test-normal.png", Color.Red), "");
            button.StretchImage = false;
            button.ImageAlignment = EvreRex.Common.Layout.Alignment.MiddleRight;

            Bitmap look = UI.Paint(button);
            Assert.True(UI.Near(look.GetPixel(43, 24), Color.Red));
            Assert.True(UI.Near(look.GetPixel(30, 24), Color.Yellow));
            Assert.True(UI.Near(look.GetPixel(43, 5), Color.Yellow));
        }

        /// <summary>
        /// The image files the program's screens name ship as placeholders in the program's
        /// folder, so its forms can be built.
        /// </summary>
        [Fact]
        public void TheImagesTheProgramNamesLoad()
        {
            foreach (string file in new[] { "arrow-left-2.png", "arrow-right-2.png", "arrow-up-2.png", "delete.png",
                "drive-harddisk.png", "folder-new-6.png", "imgDelete.ImageDefault.png", "imgDelete.ImagePressed.png",
                "imgFolderUp.ImageDefault.png", "imgFolderUp.ImagePressed.png", "imgNewFolder.ImageDefault.png",
                "imgNewFolder.ImagePressed.png", "network-idle.png" })
            {
                TImageButton button = ImageButton(file, file);
                Assert.Equal(file, button.ImageFileNormal);
                UI.Paint(button);
            }
        }
    }
}
