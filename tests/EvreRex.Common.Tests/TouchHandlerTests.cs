using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using EvreRex.Common.TouchInput;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class TouchHandlerTests
	{
		/// <summary>
		/// A view of 100x100 on a document of the given size; records the events it gets.
		/// </summary>
		private class View : ITouchable
		{
			public readonly List<TouchEventType> Events = new List<TouchEventType>();
			private readonly Size document;

			public View(Size document) { this.document = document; }

			public void TouchAction(TouchEventType e, int beginX, int beginY, int endX, int endY)
			{
				Events.Add(e);
			}

			public Size ViewDimensions { get { return new Size(100, 100); } }
			public Size DocumentDimensions { get { return document; } }
			public int OffsetX { get; set; }
			public int OffsetY { get; set; }
		}

		private static MouseEventArgs At(int x, int y)
		{
			return new MouseEventArgs(MouseButtons.Left, 1, x, y, 0);
		}

		/// <summary>
		/// Presses at (50, 90), moves up by 10 pixels every 10 ms to (50, 10) and releases there.
		/// </summary>
		private static void Swipe(TouchHandler handler)
		{
			handler.MouseDown(At(50, 90));
			for (int y = 80; y >= 10; y -= 10)
			{
				Thread.Sleep(10);
				handler.MouseMove(At(50, y));
			}
			handler.MouseUp(At(50, 10));
		}

		private static void PumpUntil(Func<bool> done)
		{
			var watch = Stopwatch.StartNew();
			while (!done() && watch.ElapsedMilliseconds < 5000)
			{
				Application.DoEvents();
				Thread.Sleep(5);
			}
		}

		[Fact]
		public void DragScrollsAndFlingGoesOnAfterRelease()
		{
			using (var host = new Control())
			{
				host.CreateControl();
				var view = new View(new Size(100, 1000));
				using (var handler = new TouchHandler(view, host))
				{
					Swipe(handler);
					int offsetAtRelease = view.OffsetY;
					Assert.Contains(TouchEventType.Drag, view.Events);
					Assert.True(offsetAtRelease > 20, "offset " + offsetAtRelease);
					Assert.Equal(TouchEventType.DragComplete, view.Events[view.Events.Count - 1]);

					PumpUntil(() => view.Events.Contains(TouchEventType.KineticComplete));
					Assert.Contains(TouchEventType.KineticMove, view.Events);
					Assert.Contains(TouchEventType.KineticComplete, view.Events);
					Assert.True(view.OffsetY > offsetAtRelease, view.OffsetY + " after " + offsetAtRelease);
				}
			}
		}

		[Fact]
		public void DocumentThatFitsTheViewOnlyTaps()
		{
			using (var host = new Control())
			{
				host.CreateControl();
				var view = new View(new Size(100, 100));
				using (var handler = new TouchHandler(view, host))
				{
					Swipe(handler);
					Assert.DoesNotContain(TouchEventType.Drag, view.Events);
					Assert.Equal(0, view.OffsetY);
					Assert.Equal(new[] { TouchEventType.TouchDown, TouchEventType.TouchUp, TouchEventType.Tap }, view.Events.ToArray());
				}
			}
		}

		[Fact]
		public void OverdragAtTheTopSpringsBackToTheEdge()
		{
			using (var host = new Control())
			{
				host.CreateControl();
				var view = new View(new Size(100, 1000));
				using (var handler = new TouchHandler(view, host))
				{
					handler.KineticDragEnabled = false;
					// Pull down from the top: the offset goes below zero, at most MaxOverdragDistance.
					handler.MouseDown(At(50, 10));
					for (int y = 20; y <= 90; y += 10)
					{
						Thread.Sleep(10);
						handler.MouseMove(At(50, y));
					}
					Assert.True(view.OffsetY < 0 && view.OffsetY >= -handler.MaxOverdragDistance, "offset " + view.OffsetY);
					handler.MouseUp(At(50, 90));
					PumpUntil(() => view.Events.Contains(TouchEventType.KineticComplete));
					Assert.Equal(0, view.OffsetY);
				}
			}
		}
	}
}
