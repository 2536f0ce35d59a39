using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using EvreRex.Common.TouchInput;
using EditBox = EvreRex.RoundTextBox.RoundTextBox;
using Xunit;

namespace EvreRex.TouchList.Tests
{
    public class TouchListTests
    {
        /// <summary>
        /// A 200 by 150 list set up as the program sets up its menus (frmMain.TouchListStyles.vb,
        /// frmMain.ControlStyles.vb): style 0 is a 40 pixel row with a red text item, style 1 the
        /// 60 pixel selected row; each row shows "Row n" from GatheringItemEvent.
        /// </summary>
        private static TouchList Menu(int rows, List<GatheringItemEventArgs> gathered = null)
        {
            TouchList list = new TouchList();
            list.Name = "lstMenu";
            list.Size = new Size(200, 150);
            TouchHandlerConfiguration config = new TouchHandlerConfiguration();
            config.DragThreshold = 5;
            config.KineticDragEnabled = false;
            list.TouchConfig = config;
            list.UseGradientBackground = false;
            list.BackColor = Color.White;
            list.SeparatorColor = Color.Black;
            list.CursorGradientBackground.Color1 = Color.Blue;
            list.CursorGradientBackground.Color2 = Color.Blue;
            list.CursorGradientBackground.Color3 = Color.Blue;
            list.CursorGradientBackground.Color4 = Color.Blue;

            list.RowStyles.Add(Style("Normal", 40, new ItemStyleText(), "Text"));
            list.RowStyles.Add(Style("Selected", 60, new ItemStyleText(), "TextSelected"));
            for (int i = 0; i < rows; i++)
                list.Rows.Add(new Row(0, 1));

            list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
            {
                if (gathered != null)
                    gathered.Add(args);
                args.Item = new RowItem();
                args.Item.Data = "Row " + args.RowIndex;
            };
            return list;
        }

        private static RowStyle Style(string name, int height, ItemStyle item, string itemName)
        {
            RowStyle style = new RowStyle();
            style.Name = name;
            style.RowHeight = height;
            item.Name = itemName;
            item.DisplayMember = "Main";
            item.Bounds = new Rectangle(0, 0, 150, height - 1);
            if (item is ItemStyleText)
            {
                ((ItemStyleText)item).ForeColor = Color.Red;
                ((ItemStyleText)item).Font = new Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold);
            }
            style.ItemStyles.Add(item);
            return style;
        }

        private static int OffsetY(TouchList list)
        {
            return ((ITouchable)list).OffsetY;
        }

        [Fact]
        public void TappingARowSelectsItAndRaisesSelectedIndexChanged()
        {
            TouchList list = Menu(5);
            using (UI.Host(list))
            {
                List<SelectedIndexChangedEventArgs> raised = new List<SelectedIndexChangedEventArgs>();
                list.SelectedIndexChanged += delegate(object sender, SelectedIndexChangedEventArgs args) { raised.Add(args); };

                UI.Tap(list, 100, 90);

                Assert.Equal(2, list.SelectedIndex);
                Assert.Equal(SelectionType.Tap, Assert.Single(raised).Selection);

                // The program clears the selection from its handler and reads -1 there.
                list.SelectedIndex = -1;
                Assert.Equal(2, raised.Count);
                Assert.Equal(SelectionType.Programmatic, raised[1].Selection);
                Assert.Equal(-1, list.SelectedIndex);
            }
        }

        [Fact]
        public void RowsAreDrawnByTheirStylesWithTheGatheredItems()
        {
            List<GatheringItemEventArgs> gathered = new List<GatheringItemEventArgs>();
            TouchList list = Menu(5, gathered);
            using (UI.Host(list))
            {
                list.SelectedIndex = 1;
                Bitmap shown = UI.Paint(list);

                // Row 0: white behind its red text, black separator on its last line.
                Assert.True(UI.RedPixels(shown, new Rectangle(0, 0, 150, 39)) > 20);
                Assert.Equal(Color.White.ToArgb(), shown.GetPixel(190, 20).ToArgb());
                Assert.Equal(Color.Black.ToArgb(), shown.GetPixel(190, 39).ToArgb());
                // Row 1 is selected: 60 pixels of blue cursor, drawn with the selected item style.
                Assert.Equal(Color.Blue.ToArgb(), shown.GetPixel(190, 70).ToArgb());
                Assert.Equal(Color.Black.ToArgb(), shown.GetPixel(190, 99).ToArgb());
                Assert.Equal(Color.White.ToArgb(), shown.GetPixel(190, 110).ToArgb());

                GatheringItemEventArgs selected = gathered.Last(a => a.RowIndex == 1);
                Assert.True(selected.IsSelectedRow);
                Assert.Equal("TextSelected", selected.RowItemStyle.Name);
                Assert.All(gathered.Where(a => a.RowIndex != 1), a => Assert.False(a.IsSelectedRow));
                Assert.DoesNotContain(gathered, a => a.RowIndex == 4);

                // The rows keep their items until the list is reloaded; rows 0 to 3 are in view.
                int count = gathered.Count;
                UI.Paint(list);
                Assert.Equal(count, gathered.Count);
                list.ReloadData();
                UI.Paint(list);
                Assert.Equal(count + 4, gathered.Count);
            }
        }

        [Fact]
        public void DraggingScrollsTheListWithoutSelecting()
        {
            TouchList list = Menu(10);
            using (UI.Host(list))
            {
                List<int> scrolled = new List<int>();
                list.Scrolling += delegate(object sender, ScrollingEventArgs args) { scrolled.Add(args.ViewOffset.Y); };

                UI.Drag(list, 100, 140, 40, 10);
                UI.Pump(300);

                Assert.InRange(OffsetY(list), 40, 100);
                Assert.NotEmpty(scrolled);
                Assert.Equal(OffsetY(list), scrolled.Last());
                Assert.Equal(-1, list.SelectedIndex);

                // Dragging past the top pulls back to the first row.
                UI.Drag(list, 100, 10, 140, 10);
                UI.Pump(600);
                Assert.Equal(0, OffsetY(list));
            }
        }

        [Fact]
        public void AFlingGoesOnScrollingAfterTheFingerLifts()
        {
            TouchList list = Menu(30);
            list.TouchConfig.KineticDragEnabled = true;
            using (UI.Host(list))
            {
                UI.Drag(list, 100, 140, 20, 6);
                int lifted = OffsetY(list);
                UI.Pump(1500);

                Assert.True(OffsetY(list) > lifted, "offset " + OffsetY(list) + " after lifting at " + lifted);
                Assert.InRange(OffsetY(list), 0, 30 * 40 - 150);
            }
        }

        [Fact]
        public void TheScrollIndicatorShowsOnlyWhenTheRowsOutgrowTheList()
        {
            TouchList list = Menu(10);
            list.ScrollBarWidth = 15;
            using (UI.Host(list))
            {
                list.ScrollbarAnimation = ScrollbarAnimationType.Standard;
                Assert.NotEqual(Color.White.ToArgb(), UI.Paint(list).GetPixel(192, 5).ToArgb());

                list.ScrollbarAnimation = ScrollbarAnimationType.never;
                Assert.Equal(Color.White.ToArgb(), UI.Paint(list).GetPixel(192, 5).ToArgb());

                list.ScrollbarAnimation = ScrollbarAnimationType.Standard;
                list.Rows.Clear();
                list.Rows.Add(new Row(0, 1));
                list.ReloadData();
                Assert.Equal(Color.White.ToArgb(), UI.Paint(list).GetPixel(192, 5).ToArgb());
            }
        }

        /// <summary>
        /// Records the horizontal shift of every frame the list draws.
        /// </summary>
        private class RecordingList : TouchList
        {
            public readonly List<int> Shifts = new List<int>();

            protected override void Draw(Graphics gxOff)
            {
                Shifts.Add(AnimationOffsetX);
                base.Draw(gxOff);
            }
        }

        [Fact]
        public void ReloadDataSlidesTheNewRowsInFromTheSideTheDirectionNames()
        {
            RecordingList list = new RecordingList();
            list.Size = new Size(200, 150);
            list.RowStyles.Add(Style("Normal", 40, new ItemStyleText(), "Text"));
            list.Rows.Add(new Row(0, 0));
            using (UI.Host(list))
            {
                list.Shifts.Clear();
                list.ReloadData(AnimationDirection.Forward, list.Rows);
                Assert.True(list.Shifts.Count >= 3);
                Assert.True(list.Shifts.First() > 100);
                Assert.Equal(0, list.Shifts.Last());
                Assert.True(list.Shifts.SequenceEqual(list.Shifts.OrderByDescending(x => x)));

                list.Shifts.Clear();
                list.ReloadData(AnimationDirection.Back, list.Rows);
                Assert.True(list.Shifts.First() < -100);
                Assert.Equal(0, list.Shifts.Last());

                // A direction that was never set reloads in place.
                list.Shifts.Clear();
                list.ReloadData(default(AnimationDirection), list.Rows);
                Assert.DoesNotContain(list.Shifts, x => x != 0);
            }
        }

        [Fact]
        public void TappingAnAutoEditableItemEditsItInPlaceAndEnterSavesIt()
        {
            TouchList list = Menu(3);
            AutoEditableItemStyleTextBox edit = new AutoEditableItemStyleTextBox();
            list.RowStyles[0].ItemStyles.Clear();
            list.RowStyles[0].ItemStyles.Add(edit);
            edit.Name = "Edit";
            edit.Bounds = new Rectangle(10, 5, 150, 30);
            List<AutoEditingEndEventArgs> ended = new List<AutoEditingEndEventArgs>();
            list.AutoEditingEnd += delegate(object sender, AutoEditingEndEventArgs args) { ended.Add(args); };
            list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
            {
                if (args.RowIndex == 0)
                    args.Item.Data = 7;
            };
            using (UI.Host(list))
            {
                UI.Tap(list, 50, 60);

                EditBox box = Assert.Single(list.Controls.OfType<EditBox>(), c => c.Visible);
                Assert.Equal("Row 1", box.Text);
                Assert.Equal(new Point(10, 45), box.Location);

                box.Text = "Flow 5";
                UI.Key(box, Keys.Enter);

                Assert.DoesNotContain(list.Controls.OfType<EditBox>(), c => c.Visible);
                AutoEditingEndEventArgs end = Assert.Single(ended);
                Assert.True(end.SaveChanges);
                Assert.Equal("Flow 5", end.EditedRowItem.Data);
                Assert.Equal(1, list.SelectedIndex);

                // A row holding a number is edited as its text, not with the text left from the
                // last edit.
                UI.Tap(list, 50, 20);
                Assert.Equal("7", Assert.Single(list.Controls.OfType<EditBox>(), c => c.Visible).Text);
            }
        }

        [Fact]
        public void EscapeEndsTheEditWithoutKeepingTheTypedText()
        {
            TouchList list = Menu(3);
            AutoEditableItemStyleTextBox edit = new AutoEditableItemStyleTextBox();
            list.RowStyles[0].ItemStyles.Add(edit);
            edit.Name = "Edit";
            edit.Bounds = new Rectangle(160, 0, 40, 39);
            List<AutoEditingEndEventArgs> ended = new List<AutoEditingEndEventArgs>();
            list.AutoEditingEnd += delegate(object sender, AutoEditingEndEventArgs args) { ended.Add(args); };
            bool refuse = true;
            list.AutoEditingBegin += delegate(object sender, AutoEditingBeginEventArgs args) { args.ShouldEditingBegin = !refuse; };
            using (UI.Host(list))
            {
                // A handler may refuse the edit.
                UI.Tap(list, 180, 20);
                Assert.DoesNotContain(list.Controls.OfType<EditBox>(), c => c.Visible);

                // The refused tap selected row 0, whose selected style has no edit item.
                refuse = false;
                UI.Tap(list, 180, 80);
                EditBox box = Assert.Single(list.Controls.OfType<EditBox>(), c => c.Visible);
                box.Text = "typed";
                UI.Key(box, Keys.Escape);

                Assert.DoesNotContain(list.Controls.OfType<EditBox>(), c => c.Visible);
                AutoEditingEndEventArgs end = Assert.Single(ended);
                Assert.False(end.SaveChanges);
                Assert.Equal("Row 1", end.EditedRowItem.Data);
            }
        }

        [Fact]
        public void AnEditableItemShowsItsEditControlUntilTheListIsTouchedAgain()
        {
            TouchList list = Menu(3);
            EditableItemStyleText text = new EditableItemStyleText();
            text.Name = "Editable";
            text.Bounds = new Rectangle(160, 0, 40, 39);
            TextBox control = new TextBox();
            text.EditControl = control;
            list.RowStyles[0].ItemStyles.Add(text);
            EditingBegunEventArgs begun = null;
            list.EditingBegun += delegate(object sender, EditingBegunEventArgs args) { begun = args; };
            using (UI.Host(list))
            {
                UI.Tap(list, 180, 100);

                Assert.Same(text, begun.EditableItemStyle);
                Assert.Equal("Row 2", begun.EditedRowItem.Data);
                Assert.Same(list, control.Parent);
                Assert.True(control.Visible);
                Assert.Equal(new Point(160, 80), control.Location);

                UI.Down(list, 50, 10);
                Assert.False(control.Visible);
            }
        }

        [Fact]
        public void RowHeightsFollowTheSelectedStyleAndTheScrollPosition()
        {
            TouchList list = Menu(10);
            using (UI.Host(list))
            {
                // The selected row is 60 pixels high, so the rows under it move down by 20.
                UI.Tap(list, 100, 10);
                Assert.Equal(0, list.SelectedIndex);
                UI.Tap(list, 100, 70);
                Assert.Equal(1, list.SelectedIndex);
                UI.Tap(list, 100, 45);
                Assert.Equal(1, list.SelectedIndex);
                UI.Tap(list, 100, 35);
                Assert.Equal(0, list.SelectedIndex);

                // Scrolled by 100 pixels, y = 10 is y = 110 of the rows: row 2 (100 to 140).
                ((ITouchable)list).OffsetY = 100;
                UI.Tap(list, 100, 10);
                Assert.Equal(2, list.SelectedIndex);
                list.JumpToTheTop();
                Assert.Equal(0, OffsetY(list));

                // Below the last row, and on a row that cannot be selected, nothing is selected.
                list.Rows.Clear();
                list.Rows.Add(new Row(0, 1));
                list.Rows.Add(new Row(0, 1));
                list.Rows[1].IsSelectable = false;
                list.ReloadData();
                ItemClickedEventArgs clicked = null;
                list.ItemClicked += delegate(object sender, ItemClickedEventArgs args) { clicked = args; };
                UI.Tap(list, 100, 130);
                Assert.Equal(-1, list.SelectedIndex);
                Assert.Null(clicked);
                UI.Tap(list, 100, 50);
                Assert.Equal(-1, list.SelectedIndex);
                Assert.Equal(1, clicked.RowIndex);
                Assert.Equal("Row 1", clicked.RowItem.Data);
            }
        }

        [Fact]
        public void ASelectionSurvivesAReloadOnlyWhileItsRowIsThere()
        {
            TouchList list = Menu(10);
            using (UI.Host(list))
            {
                list.SelectedIndex = 8;
                ((ITouchable)list).OffsetY = 250;

                list.ReloadData();
                Assert.Equal(8, list.SelectedIndex);

                list.Rows.Clear();
                for (int i = 0; i < 3; i++)
                    list.Rows.Add(new Row(0, 1));
                list.ReloadData();
                Assert.Equal(-1, list.SelectedIndex);
                Assert.Equal(0, OffsetY(list));

                list.SelectedIndex = 2;
                ((ITouchable)list).OffsetY = 10;
                list.ReloadData(AnimationDirection.Forward, list.Rows);
                Assert.Equal(-1, list.SelectedIndex);
                Assert.Equal(0, OffsetY(list));
            }
        }

        [Fact]
        public void ASelectedIndexChangingHandlerCanKeepTheOldSelection()
        {
            TouchList list = Menu(5);
            using (UI.Host(list))
            {
                list.SelectedIndex = 1;
                list.SelectedIndexChanging += delegate(object sender, IndexEventArgs args) { args.Cancel = args.NewIndex == 3; };
                int raised = 0;
                list.SelectedIndexChanged += delegate { raised++; };

                UI.Tap(list, 100, 145);
                Assert.Equal(1, list.SelectedIndex);
                UI.Tap(list, 100, 110);
                Assert.Equal(2, list.SelectedIndex);
                Assert.Equal(1, raised);
            }
        }

        [Fact]
        public void TappingACheckBoxTurnsItsValueAndTheRowKeepsIt()
        {
            TouchList list = Menu(2);
            ItemStyleCheckBox check = new ItemStyleCheckBox();
            check.Name = "Check";
            check.Bounds = new Rectangle(160, 0, 40, 39);
            list.RowStyles[0].ItemStyles.Add(check);
            list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
            {
                if (args.RowItemStyle == check)
                    args.Item.Data = false;
            };
            RowItemClickedEventArgs clicked = null;
            list.RowItemClicked += delegate(object sender, RowItemClickedEventArgs args) { clicked = args; };
            using (UI.Host(list))
            {
                UI.Tap(list, 180, 50);

                Assert.Equal("Check", clicked.Name);
                Assert.Equal(1, clicked.RowIndex);
                Assert.Equal(true, list.Rows[1].Items["Check"].Data);
                UI.Paint(list);
                Assert.Equal(true, list.Rows[1].Items["Check"].Data);
            }
        }

        [Fact]
        public void ItemStringsFillTheRowsByDisplayMember()
        {
            TouchList list = new TouchList();
            list.Size = new Size(200, 150);
            list.RowStyles.Add(Style("Normal", 40, new ItemStyleText(), "Main"));
            ItemStyleText sub = new ItemStyleText();
            sub.Name = "Sub";
            sub.DisplayMember = "SubText";
            sub.Bounds = new Rectangle(150, 0, 50, 39);
            list.RowStyles[0].ItemStyles.Add(sub);
            ItemClickedEventArgs clicked = null;
            list.ItemClicked += delegate(object sender, ItemClickedEventArgs args) { clicked = args; };
            using (UI.Host(list))
            {
                list.Items = new[] { "0|Flow|mL/h|1", "2|Occlusion|psi|3" };
                Assert.Equal(2, list.Rows.Count);

                UI.Tap(list, 170, 60);
                Assert.Equal("psi", clicked.RowItem.Data);
                UI.Tap(list, 10, 20);
                Assert.Equal("Flow", clicked.RowItem.Data);
            }
        }

        [Fact]
        public void AnEditableItemAppliesItsFormatStringOnce()
        {
            object[] data = { 5, "5 mL", 5, 5 };
            string[] formats = { "{0} mL", "", "{0:N", "{0:N" };
            Bitmap[] shown = new Bitmap[4];
            for (int i = 0; i < 4; i++)
            {
                TouchList list = new TouchList();
                list.Size = new Size(200, 150);
                Font font = new Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold);
                ItemStyle text = i < 3
                    ? (ItemStyle)new EditableItemStyleText { ForeColor = Color.Red, Font = font, FormatString = formats[i] }
                    : new AutoEditableItemStyleTextBox { ForeColor = Color.Red, Font = font, FormatString = formats[i] };
                list.RowStyles.Add(Style("Normal", 40, text, "Editable"));
                list.Rows.Add(new Row(0, 0));
                object value = data[i];
                list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
                {
                    args.Item = new RowItem();
                    args.Item.Data = value;
                };
                using (UI.Host(list))
                    shown[i] = UI.Paint(list);
            }

            // 5 through "{0} mL" shows "5 mL", as the plain text does, not "5 mL mL".
            Assert.True(UI.RedPixels(shown[1], new Rectangle(0, 0, 150, 39)) > 20);
            for (int x = 0; x < 150; x++)
                for (int y = 0; y < 39; y++)
                    Assert.Equal(shown[1].GetPixel(x, y).ToArgb(), shown[0].GetPixel(x, y).ToArgb());
            // A number through a format that does not parse shows no text, in both editable styles.
            Assert.Equal(0, UI.RedPixels(shown[2], new Rectangle(0, 0, 150, 39)));
            Assert.Equal(0, UI.RedPixels(shown[3], new Rectangle(0, 0, 150, 39)));
        }

        [Fact]
        public void ARowWithoutANumberShowsTheStylesImageAfterARowWithOne()
        {
            TouchList list = new TouchList();
            list.Size = new Size(200, 150);
            ItemStyleImage image = new ItemStyleImage();
            image.ImageList = new EvreRex.Common.PngImageList();
            foreach (Color color in new[] { Color.Blue, Color.Red })
                using (Bitmap bitmap = new Bitmap(10, 20))
                using (System.IO.MemoryStream stream = new System.IO.MemoryStream())
                {
                    using (Graphics g = Graphics.FromImage(bitmap)) g.Clear(color);
                    bitmap.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
                    stream.Position = 0;
                    EvreRex.Common.PngImage png = new EvreRex.Common.PngImage();
                    png.LoadImageFromStream(stream);
                    image.ImageList.Images.Add(png);
                }
            image.ImageIndex = 1;
            list.RowStyles.Add(Style("Normal", 40, image, "Image"));
            list.Rows.Add(new Row(0, 0));
            list.Rows.Add(new Row(0, 0));
            list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
            {
                args.Item = new RowItem();
                args.Item.Data = args.RowIndex == 0 ? (object)0 : "text";
            };
            using (UI.Host(list))
            {
                Bitmap shown = UI.Paint(list);
                Assert.Equal(0, UI.RedPixels(shown, new Rectangle(0, 0, 150, 39)));
                Assert.True(UI.RedPixels(shown, new Rectangle(0, 40, 150, 39)) > 100);
            }
        }

        [Fact]
        public void AToStringItemKeepsWordsThatFitOnOneLine()
        {
            TouchList list = new TouchList();
            list.Size = new Size(200, 150);
            list.UseGradientBackground = false;
            list.BackColor = Color.White;
            ItemStyleToString text = new ItemStyleToString();
            text.ForeColor = Color.Red;
            text.Font = new Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold);
            text.Alignment = EvreRex.Common.Layout.Alignment.TopLeft;
            list.RowStyles.Add(Style("Normal", 80, text, "ToString"));
            list.Rows.Add(new Row(0, 0));
            list.GatheringItemEvent += delegate(object sender, GatheringItemEventArgs args)
            {
                args.Item = new RowItem();
                args.Item.Data = "Flow rate";
            };
            using (UI.Host(list))
            {
                Bitmap shown = UI.Paint(list);
                Assert.True(UI.RedPixels(shown, new Rectangle(0, 0, 150, 25)) > 20);
                // "rate" stays beside "Flow" rather than dropping to a line of its own.
                Assert.Equal(0, UI.RedPixels(shown, new Rectangle(0, 30, 150, 49)));
            }
        }

        [Fact]
        public void ACopiedRectangleItemDrawsItsGradient()
        {
            TouchList list = new TouchList();
            list.Size = new Size(200, 150);
            ItemStyleRectangle original = new ItemStyleRectangle();
            original.Radius = 6;
            original.UseGradient = true;
            original.GradientBackground = new EvreRex.Common.Drawing.InkColor(Color.Red, Color.Red, Color.Red, Color.Red);
            list.RowStyles.Add(Style("Normal", 40, (ItemStyle)original.Clone(), "Box"));
            list.Rows.Add(new Row(0, 0));
            using (UI.Host(list))
                Assert.True(UI.RedPixels(UI.Paint(list), new Rectangle(0, 0, 150, 39)) > 1000);
        }
    }
}
