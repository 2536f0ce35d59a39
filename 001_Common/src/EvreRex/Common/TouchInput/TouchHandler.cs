using System;
using System.Threading;
using System.Drawing;
using System.Windows.Forms;

namespace EvreRex.Common.TouchInput
{
	/// <summary>
	/// Core class for handling touch input.  Translates mouse events into a series of semantic touch events.
	/// </summary>
	/// <remarks>
	/// The point (0,0) is marked at the top-left corner of the screen.
	/// Measured in coordinates relative to the screen dimensions.
	/// The point (x,y) represents the pixel located at the xth column and the yth row.
	/// </remarks>
	public class TouchHandler : IDisposable
	{
		/// <summary>
		/// Calculation run by the elastic edge animation thread
		/// </summary>
		/// <remarks>Not safe to call this unless the timer is stopped, 
		/// paused or you can syncronize the exit, like with a wait event, a pause boolean etc</remarks>
		public ThreadStart ElasticCalculationDelegate;

		/// <summary>
		/// Variable function of the drag animation
		/// </summary>
		/// <remarks>Not safe to call this unless the timer is stopped, 
		/// paused or you can syncronize the exit, like with a wait event, a pause boolean etc</remarks>
		public ThreadStart AnimationCalculationDelegate;

		/// <summary>
		/// Determines the speed of the <see cref="KineticDrag"/> and <see cref="ElasticEdges"/> animation
		/// </summary>
		/// <remarks>Not safe to call this unless the timer is stopped, 
		/// paused or you can syncronize the exit, like with a wait event, a pause boolean etc</remarks>
		public int AnimationInterval
		{
			// Used both as the sleep between steps in ms and as the multiplier from px/ms to
			// pixels per step; 40 gives 25 steps per second.
			get { return animationInterval; }
			set { animationInterval = value; }
		}
		
		/// <summary>
		/// Calculation run by the mouse move thread, which keeps averaging the
		/// cursor positions while the cursor rests
		/// </summary>
		public ThreadStart MouseMoveCalculationDelegate;

		/// <summary>
		/// Percentage that limits how far an averaged mouse move point follows a new cursor position;
		/// zero turns the extra averaging off
		/// </summary>
		/// <remarks>Not safe to call this unless the timer is stopped, 
		/// paused or you can syncronize the exit, like with a wait event, a pause boolean etc</remarks>
		public double MouseMoveLeaveOutPercentage;

		//
		// Event Dispatcher Declarations
		//
		private bool isTouchDown;
		private bool isDragging;

		private Point touchDownLocation;
		private Point mouseMoveDragReference;
		private Point trackPoint;

		//
		// Elastic Edge Calculations Declarations
		//
		private Point[] dragHistory;
		private long[] dragHistoryTickCount;
		private Point[] averageFilter;
		private float savedKineticX;
		private float savedKineticY;

		//
		// The following are threads for imitating natural movement with specific parameters.
		//
		private object kineticRunningLock;
		private bool isKineticAnimationRunning;
		private Thread kineticAnimationThread;

		private object elasticEdgeRunningLock;
		private bool isElasticAnimationRunning;
		private Thread elasticAnimationThread;

		private object mouseMoveRunningLock;
		private bool isMouseMoveThreadRunning;
		private Thread mouseMoveThread;

		private float timeToEachEdgeX;
		private float timeToEachEdgeY;
		private float conversionIntToFloatX;
		private float conversionIntToFloatY;

		//
		// Drag out of bounds declarations
		//
		private MovingDirection[] xDirectionHistory;
		private MovingDirection[] yDirectionHistory;
		private int movementIndex;
		private Point lastKeepDirectionXY;
		private bool isDisposed;

		//
		// Other
		//
		private Control invokingParent;
		private ITouchable parent;

		/// <summary>
		/// Parent <see cref="ITouchable" /> object that <see cref="TouchHandler" /> calls with
		/// <see cref="TouchEvent" />\(s\)
		/// </summary>
		public ITouchable Parent
		{
			get { return parent; }
			set
			{
				if(value == null)
				{
					if(value != parent)
						parent = value;
				}
				else if(value != parent)
				{
					parent = value;
				}
			}
		}

		/// <summary>
		/// Parent <see cref="Control" /> that created this DLL
		/// </summary>
		public Control InvokingParent
		{
			get { return invokingParent; }
			set
			{
				if(value != invokingParent && value != null)
				{
					invokingParent = value;
				}
			}
		}

		private int dragThreshold = 5;
		/// <summary>
		/// The initial threshold to get past before <see cref="TouchHandler" /> 
		/// propagates <see cref="TouchEvent" />\(s\)
		/// with drag values
		/// </summary>
		public int DragThreshold
		{
			get { return dragThreshold; }
			set { dragThreshold = value; }
		}

		/// <summary>
		/// Constructs a Touch Handler
		/// </summary>
		/// <param name="targetParent">
		/// <see cref="ITouchable" /> object that will receive <see cref="TouchEvent" />\(s\)
		/// </param>
		/// <param name="invokingParent">
		/// <see cref="Control" /> object that will invoke the <see cref="TouchEvent" />\(s\) with its Forms thread
		/// </param>
		public TouchHandler(ITouchable targetParent, Control invokingParent) :
			this(targetParent, invokingParent, 3, 5, 5) { }

		//
		// Mouse Move Data
		//
		private int movingThreshold = 3;
		private float brakingSpeed = 0.005f;
		private float maxKineticVelocity = 1.5f;
		private int elasticBoundReturnTime = 200;
		private bool kineticDragEnabled = true;
		private int maxOverdragDistance = 50;
		private int animationInterval = 40;
		
		/// <summary>
		/// The braking speed of the fade in the <see cref="KineticDrag"/> animation
		/// </summary>
		/// <remarks>
		/// Not safe to call this unless the timer is stopped, paused or you can 
		/// syncronize the exit, like with a wait event, a pause boolean etc.
		/// </remarks>
		public float BrakingSpeed
		{
			get { return brakingSpeed; }
			set { brakingSpeed = value; }
		}

		/// <summary>
		/// The absolute maximum velocity, in pixels per millisecond, of the <see cref="KineticDrag"/>
		/// </summary>
		/// <remarks>
		/// Not safe to call this unless the timer is stopped, paused or you can 
		/// syncronize the exit, like with a wait event, a pause boolean etc.
		/// </remarks>
		public float MaxKineticVelocity
		{
			get { return maxKineticVelocity; }
			set { maxKineticVelocity = value; }
		}

		/// <summary>
		/// Determines the speed of the elastic edge speed of the <see cref="ElasticEdges" />
		/// </summary>
		/// <remarks>
		/// Not safe to call this unless the timer is stopped, paused or you can 
		/// syncronize the exit, like with a wait event, a pause boolean etc.
		/// </remarks>
		public int ElasticBoundReturnTime
		{
			get { return elasticBoundReturnTime; }
			set
			{
				// Keeps the return at least one animation step long, which also keeps the divisor
				// in FindReturnableTimesAndPoints positive while AnimationInterval is.
				if(value < AnimationInterval)
					elasticBoundReturnTime = AnimationInterval;
				else
					elasticBoundReturnTime = value;
			}
		}

		/// <summary>
		/// Determines whether or not <see cref="KineticDrag" /> should be propagated after a drag
		/// </summary>
		public bool KineticDragEnabled
		{
			get { return kineticDragEnabled; }
			set { kineticDragEnabled = value; }
		}

		/// <summary>
		/// Determines whether or not you can set the OffsetX or OffsetY values to a negative value,
		/// and the maximum distance the OffsetX or OffsetY values can be set to
		/// </summary>
		/// <remarks>
		/// Setting it to zero will only not allow the OffsetX or OffsetY to be a negative value
		/// </remarks>
		public int MaxOverdragDistance
		{
			get { return maxOverdragDistance; }
			set { maxOverdragDistance = value; }
		}
		
		/// <summary>
		/// Constructs a Touch Handler
		/// </summary>
		/// <param name="targetParent">
		/// <see cref="ITouchable" /> object that will receive <see cref="TouchEvent" />\(s\)
		/// </param>
		/// <param name="invokingParent">
		/// <see cref="Control" /> object that will invoke the <see cref="TouchEvent" />\(s\) with its Forms thread
		/// </param>
		/// <param name="iAverageFilterLength">
		/// Dampening array length for adding with the current point, when <see cref="Parent"/>
		/// propagates the <see cref="InvokingParent"/>
		/// </param>
		/// <param name="iDragHistoryLength">
		/// Array length that the <see cref="KineticDrag"/> velocity will be derived from.
		/// </param>
		/// <param name="iMovingHistoryLength">
		/// Array length that <see cref="TouchHandler" /> locks the <see cref="TouchEventType.Drag" /> direction
		/// until the x or y values have changed their direction.
		/// </param>
		public TouchHandler(ITouchable targetParent, Control invokingParent,
			int iAverageFilterLength, int iDragHistoryLength, int iMovingHistoryLength)
		{
			// Initializes Arrays
			averageFilter = new Point[iAverageFilterLength];
			// One extra slot so first and last entries span iDragHistoryLength intervals; with the
			// default 5 there are 6 samples and 5 intervals between them.
			dragHistory = new Point[iDragHistoryLength + 1]; // These arrays need
			dragHistoryTickCount = new long[iDragHistoryLength + 1]; // to be one longer to become one shorter
			xDirectionHistory = new MovingDirection[iMovingHistoryLength];
			yDirectionHistory = new MovingDirection[iMovingHistoryLength];

			// Inializes Parent Objects
			Parent = targetParent;
			InvokingParent = invokingParent;
			touchDownLocation = new Point();
			mouseMoveDragReference = new Point();
			lastKeepDirectionXY = new Point();
			trackPoint = new Point();

			// Initializes Delegates
			AnimationInterval = 40;
			AnimationCalculationDelegate = new ThreadStart(() =>
				{
					// NaN comes from CalculateVelocity when the whole history has one tick and no
					// movement; no fling starts then. This check runs once, before the loop.
					if(float.IsNaN(savedKineticX) || float.IsNaN(savedKineticY))
					{
						isKineticAnimationRunning = false;
						return;
					}

					// Runs until MouseDown, ReportTouchEvent or Dispose clears the flag.
					while(isKineticAnimationRunning)
					{
						// Recomputed every step on the UI thread, so an overdragged fling gets the
						// pull back toward the edge added to its velocity.
						InvokingParent.Invoke(new ThreadStart(FindReturnableTimesAndPoints));

						// Dictates the new offsetAlteration and offsetOffset's power
						Point offsetAlteration = new Point();
						// Each step removes BrakingSpeed*AnimationInterval of speed along the
						// fling direction: 0.005*40 = 0.2 px/ms, so a 1.5 px/ms fling stops after
						// about 8 steps. When both components are zero this divides 0 by 0, but
						// AdjustPoint leaves a zero velocity untouched.
						float savedKineticXAlteration = BrakingSpeed * AnimationInterval * savedKineticX / (float)Math.Sqrt(savedKineticX * savedKineticX + savedKineticY * savedKineticY);
						float savedKineticYAlteration = BrakingSpeed * AnimationInterval * savedKineticY / (float)Math.Sqrt(savedKineticX * savedKineticX + savedKineticY * savedKineticY);

						// Velocity plus elastic pull in px/ms, times the step length: 1.5 px/ms *
						// 40 ms = 60 px this step.
						offsetAlteration.X = (int)((savedKineticX + timeToEachEdgeX) * AnimationInterval);
						offsetAlteration.Y = (int)((savedKineticY + timeToEachEdgeY) * AnimationInterval);

						// Set the target offsetXY to move to
						Point target = new Point(Parent.OffsetX + offsetAlteration.X, Parent.OffsetY + offsetAlteration.Y);

						// Calculate the new savedKineticX & savedKineticY
						AdjustPoint(ref savedKineticX, savedKineticXAlteration, timeToEachEdgeX);
						AdjustPoint(ref savedKineticY, savedKineticYAlteration, timeToEachEdgeY);

						// Set the new Offset target
						InvokingParent.Invoke(new TouchOffsetHandler(SetOffsetXFromKineticDrag), target.X);
						InvokingParent.Invoke(new TouchOffsetHandler(SetOffsetYFromKineticDrag), target.Y);

						// Called after both offsets are set, so a velocity zeroed by hitting the
						// overdrag limit ends the fling in this same step.
						ReportTouchEvent(offsetAlteration);

						// The track point must be kept up to date after each iteration for ReportTouchEvent to work correctly
						trackPoint.X += offsetAlteration.X;
						trackPoint.Y += offsetAlteration.Y;

						// Sleep before the next Kinetic Drag iteration call
						Thread.Sleep(AnimationInterval);
					}
				});

			ElasticCalculationDelegate = new ThreadStart(() =>
				{
					// Create Delegates outside the loop to avoid layers of delegation in the heap
					OutOfBoundsCheck outOfBoundsCheck = new OutOfBoundsCheck(OffsetsAreOutOfBounds);
					ElasticOffsetHandler movePointer = new ElasticOffsetHandler(MovePointer);
					// Bound to the Parent current at thread start; changing Parent mid-animation
					// is not seen here.
					TouchActionHandler touchAction = new TouchActionHandler(Parent.TouchAction);

					while(isElasticAnimationRunning)
					{
						// Determine the next movement towards the edges
						Point movement = PollReturnTime();

						// Move, then check bounds, both on the UI thread, so the check sees this
						// step's movement.
						InvokingParent.Invoke(movePointer, movement);
						bool isOutOfBounds = (bool)InvokingParent.Invoke(outOfBoundsCheck);

						if(isOutOfBounds == false)
						{
							// The loop ends after this step's report and sleep; trackPoint is
							// still advanced below.
							isElasticAnimationRunning = false;
							InvokingParent.Invoke(touchAction, TouchEventType.KineticComplete,
								trackPoint.X, trackPoint.Y, trackPoint.X + movement.X, trackPoint.Y + movement.Y);
						}
						else
						{
							InvokingParent.Invoke(touchAction, TouchEventType.KineticMove,
								trackPoint.X, trackPoint.Y, trackPoint.X + movement.X, trackPoint.Y + movement.Y);
						}
						trackPoint.X += movement.X;
						trackPoint.Y += movement.Y;

						// Sleep before the next Elastic Drag iteration call
						Thread.Sleep(AnimationInterval);
					}
				});

			MouseMoveCalculationDelegate = new ThreadStart(() =>
				{
					while(isMouseMoveThreadRunning && !CheckForEmptyArray(averageFilter))
					{
						Point ave, moveAverages;
						lock(mouseMoveRunningLock)
						{
							ave = CalculateAverage(averageFilter);
							moveAverages = CreateAverageOffset(ave);
							moveAverages = DetermineDirection(moveAverages);

							AddToArray(moveAverages, dragHistory);
							AddToArray((long)System.Environment.TickCount, dragHistoryTickCount);
						}
						Thread.Sleep(AnimationInterval);
					}
				});
			
			//
			// Creates synchronization objects
			//
			mouseMoveRunningLock = new object();
			kineticRunningLock = new object();
			elasticEdgeRunningLock = new object();
			isKineticAnimationRunning = false;
			isElasticAnimationRunning = false;
			isMouseMoveThreadRunning = false;

			// Scales the drag threshold by screen density: 96 dpi gives 5, 192 dpi gives 10, 130
			// dpi rounds to 1 and gives 5. Uses the parameter directly, so invokingParent must not
			// be null.
			dragThreshold = (int)Math.Round(invokingParent.CreateGraphics().DpiX / 96.0F) * 5;
		}

		/// <summary>
		/// Translates mouse down events into touch down events
		/// </summary>
		/// <remarks>
		/// OS calls this method, typically in response to a user touching the screen
		/// </remarks>
		/// <param name="e">Mouse event containing data about the phyical screen touch such as coordinates</param>
		public void MouseDown(MouseEventArgs e)
		{
			// Only the left button starts a touch.
			if(e.Button != MouseButtons.Left)
			{
				return;
			}

			// A new touch stops a running fling; its thread exits at the next loop check.
			isKineticAnimationRunning = false;
			Parent.TouchAction(TouchEventType.TouchDown, e.X, e.Y, 0, 0);

			// A second down without an up keeps the first touch location and filter state.
			if(isTouchDown == false)
			{
				touchDownLocation = new Point(e.X, e.Y);

				InitializeInstantVelocity();
				InitializeAverageFilter(touchDownLocation);

				isTouchDown = true;
			}
			trackPoint = touchDownLocation;
		}

		/// <summary>
		/// Translates mouse move events into drag, tap, etc. events
		/// </summary>
		/// <remarks>
		/// Starts dragging when the cursor is past the <see cref="DragThreshold"/>
		/// from the point that was recorded in <see cref="MouseDown"/>
		/// </remarks>
		/// <param name="e">Mouse event containing data about the movement that occurred such as coordinates</param>
		public void MouseMove(MouseEventArgs e)
		{
			if(isTouchDown == false)
			{
				return;
			}
			// The rest thread is stopped on every move and restarted below, so it only runs while
			// the pointer is still.
			if(isMouseMoveThreadRunning)
				AbortMouseMove();

			Point newCursor = new Point(e.X, e.Y);
			Point average = GetNewAverage(newCursor);
			CheckForCurrentCursor(average);

			if(isDragging == true)
			{
				UpdateOffset(average);
				Parent.TouchAction(TouchEventType.Drag,
					mouseMoveDragReference.X, mouseMoveDragReference.Y, average.X, average.Y);
				mouseMoveDragReference = average;

				// out of bounds dragging should never use kinetic average
				if(isKineticAnimationRunning == false && KineticDragEnabled == true)
				{
					lock(mouseMoveRunningLock)
					{
						// Start keeping track for KineticDrag up to EnableDragReferenceCount
						AddToArray(average, dragHistory);
						AddToArray((long)System.Environment.TickCount, dragHistoryTickCount);
					}
				}
			}
			trackPoint = average;
			StartMouseMove();
		}

		/// <summary>
		/// Translates mouse up events into drag complete, tap events, etc.
		/// </summary>
		/// <remarks>
		/// Starts <see cref="KineticDrag"/> when the mouse is past the <see cref="DragThreshold"/>
		/// from the point that was recorded in <see cref="MouseDown"/>
		/// and the move interval for that period is appropriate to start the Animation thread
		/// </remarks>
		/// <param name="e">Mouse event containing data about the ending position of the stylus</param>
		public void MouseUp(MouseEventArgs e)
		{
			if(e.Button != MouseButtons.Left)
				return;

			Point position = new Point(e.X, e.Y);
			// Filling the filter with one point makes CheckForEmptyArray true, which ends the rest
			// thread's loop.
			InitializeAverageFilter(position);

			Parent.TouchAction(TouchEventType.TouchUp, e.X, e.Y, 0, 0);
			// No drag means a tap, which includes every touch on a document that fits the view.
			if(isDragging == false)
				Parent.TouchAction(TouchEventType.Tap, touchDownLocation.X, touchDownLocation.Y, e.X, e.Y);
			else
			{
				Parent.TouchAction(TouchEventType.DragComplete, mouseMoveDragReference.X, mouseMoveDragReference.Y, e.X, e.Y);
				if(KineticDragEnabled == true)
				{
					// Saves bit of calculation in KineticDrag by calculating the
					// velocity only once for this specific, and average saved drag data
					CalculateVelocity(out savedKineticX, out savedKineticY);

					lock(kineticRunningLock)
					{
						StartAnimationThread();
					}
				}
				else
				{
					// This handles clean up for things other than KineticDrag, eg ElasticEdges
					if(OffsetsAreOutOfBounds())
					{
						FindReturnableTimesAndPoints();
						// The elastic thread starts only when some axis has a nonzero pull back.
						if(timeToEachEdgeX != 0 || timeToEachEdgeY != 0)
						{
							StartElasticAnimationThread();
						}
					}
				}
			}
			// Cleared last so the handlers above still see the drag state of this touch.
			isTouchDown = false;
			isDragging = false;
		}

		private void UpdateOffset(Point newAverage)
		{
			// The offset moves against the pointer: offset 100, pointer from 50 to 60 gives 90.
			// The result is clamped to [-MaxOverdragDistance, document - view +
			// MaxOverdragDistance]; with 50, 1000 and 240 that is [-50, 810].
			Point update = new Point(Parent.OffsetX - newAverage.X + mouseMoveDragReference.X, Parent.OffsetY - newAverage.Y + mouseMoveDragReference.Y);

			if(update.X < -MaxOverdragDistance)
				Parent.OffsetX = -MaxOverdragDistance;
			else if(update.X + Parent.ViewDimensions.Width > Parent.DocumentDimensions.Width + MaxOverdragDistance)
				Parent.OffsetX = Parent.DocumentDimensions.Width - Parent.ViewDimensions.Width + MaxOverdragDistance;
			else
				Parent.OffsetX = update.X;

			if(update.Y < -MaxOverdragDistance)
				Parent.OffsetY = -MaxOverdragDistance;
			else if(update.Y + Parent.ViewDimensions.Height > Parent.DocumentDimensions.Height + MaxOverdragDistance)
				Parent.OffsetY =  Parent.DocumentDimensions.Height - Parent.ViewDimensions.Height + MaxOverdragDistance;
			else
				Parent.OffsetY = update.Y;
		}

		/// <summary>
		/// Compares the <see cref="DragThreshold" /> to the 
		/// <see cref="MouseDown" /> and <see cref="MouseMove" /> point
		/// </summary>
		/// <remarks>isDragging is set to true if the DragThreshold has been met</remarks>
		/// <param name="average">The averaged cursor position</param>
		private void CheckForCurrentCursor(Point average)
		{
			if(isTouchDown && !isDragging)
			{
				// A document that fits the view on both axes never starts a drag.
				if(Parent.DocumentDimensions.Height <= Parent.ViewDimensions.Height &&
					Parent.DocumentDimensions.Width <= Parent.ViewDimensions.Width)
				{
					return;
				}

				Point difference = new Point(Math.Abs(average.X - touchDownLocation.X), 
					Math.Abs(average.Y - touchDownLocation.Y));

				// Tested per axis, not by distance: 6 px in X alone crosses a threshold of 5.
				if(difference.X > DragThreshold || difference.Y > DragThreshold)
				{
					isDragging = true;

					// Drag deltas start from the previous averaged point, so the movement spent
					// before it does not scroll the view.
					mouseMoveDragReference = trackPoint;

					// KineticDrag calculations also need initalization to the current point
					InitializeKineticHistoryArray(average, System.Environment.TickCount);
				}
			}
		}

		/// <summary>
		/// Gets the cursor as an average
		/// </summary>
		/// <param name="newCursor">The point to add to <see cref="averageFilter"/></param>
		/// <returns>The average of <see cref="averageFilter"/></returns>
		private Point GetNewAverage(Point newCursor)
		{
			if(isKineticAnimationRunning)
			{
				InitializeAverageFilter(newCursor);
				return newCursor;
			}

			// Average Drag calculation when not in kineticAnimationThread, since kinetic animation will drag free
			Point newAverage = CreateAverageOffset(newCursor);
			newAverage = DetermineDirection(newAverage);

			return newAverage;
		}
		
		/// <summary>
		/// Determines a whether or not the view's Offset values are passed their bounds
		/// </summary>
		/// <returns>true if the Offset values are passed their bounds</returns>
		private bool OffsetsAreOutOfBounds()
		{
			// Negative offsets always count; a far edge counts only when the document is larger
			// than the view on that axis.
			return (Parent.OffsetX < 0 || Parent.OffsetY < 0 ||
				(Parent.DocumentDimensions.Width > Parent.ViewDimensions.Width &&
				Parent.OffsetX + Parent.ViewDimensions.Width > Parent.DocumentDimensions.Width) ||
				(Parent.DocumentDimensions.Height > Parent.ViewDimensions.Height &&
				Parent.OffsetY + Parent.ViewDimensions.Height > Parent.DocumentDimensions.Height));
		}

		/// <summary>
		/// Calculates the velocity by averaging the <see cref="dragHistory"/>,
		/// then dividing by the tick count duration
		/// then checks the <see cref="MaxKineticVelocity"/>
		/// </summary>
		private void CalculateVelocity(out float xKineticVelocity, out float yKineticVelocity)
		{
			// average mouse velocity over the drag history, and divide by the tick interval
			Point velocity = new Point();
			// First and last entries are the oldest and newest samples.
			velocity.X = dragHistory[dragHistory.Length - 1].X - dragHistory[0].X;
			velocity.Y = dragHistory[dragHistory.Length - 1].Y - dragHistory[0].Y;

			long differentialTick = dragHistoryTickCount[dragHistoryTickCount.Length - 1] - dragHistoryTickCount[0];

			// Pointer moving +100 px over 200 ms gives -0.5 px/ms. Zero elapsed ticks gives NaN
			// for zero distance, or an infinity the clamp below caps.
			xKineticVelocity = (-(float)(velocity.X) / differentialTick); // Negated + Turned into pixels/ms
			if(xKineticVelocity > MaxKineticVelocity)
				xKineticVelocity = MaxKineticVelocity;
			else if(xKineticVelocity < -MaxKineticVelocity)
				xKineticVelocity = -MaxKineticVelocity;

			yKineticVelocity = (-(float)(velocity.Y) / differentialTick); // Negated + Turned into pixels/ms
			if(yKineticVelocity > MaxKineticVelocity)
				yKineticVelocity = MaxKineticVelocity;
			else if(yKineticVelocity < -MaxKineticVelocity)
				yKineticVelocity = -MaxKineticVelocity;
		}

		/// <summary>
		/// Add's a new value to the end of the <paramref name="inputArray"/>,
		/// overwriting the oldest value in the <paramref name="inputArray"/>.
		/// </summary>
		/// <typeparam name="T">The type of the array elements</typeparam>
		/// <param name="incomingData">The data that will be entered into the <paramref name="inputArray"/></param>
		/// <param name="inputArray">The array that will have its oldest value overwritten</param>
		private void AddToArray<T>(T incomingData, T[] inputArray)
		{
			// Oldest value sits at index 0, newest at the end; every add shifts the whole array.
			for(int i = 0; i < inputArray.Length - 1; ++i)
			{
				inputArray[i] = inputArray[i + 1];
			}
			inputArray[inputArray.Length - 1] = incomingData;
		}

		/// <summary>
		/// Initializes the MouseMove movement direction arrays, since
		/// the arrays can giarenttee that equal (-1)(0)(1) values are being locked
		/// in interations lower than their max initial threshold (2)(0)(2)
		/// </summary>
		private void InitializeInstantVelocity()
		{
			// Each touch starts with no remembered direction.
			for(int i = 0; i < xDirectionHistory.Length; ++i)
			{
				xDirectionHistory[i] = MovingDirection.Zero;
				yDirectionHistory[i] = MovingDirection.Zero;
			}
		}

		/// <summary>
		/// Initializes the <see cref="TouchHandler.dragHistory"/> so that the
		/// <see cref="TouchEventType.Drag"/> velocity is accurate, even though
		/// the tick count hasn't occured several times in the initial <see cref="TouchEventType.Drag"/>.
		/// </summary>
		private void InitializeKineticHistoryArray(Point average, long tickCount)
		{
			// Same point and tick in every slot: a release before new samples arrive gives 0/0,
			// which becomes NaN and starts no fling.
			for(int i = 0; i < dragHistory.Length; ++i)
			{
				dragHistory[i] = average;
				dragHistoryTickCount[i] = tickCount;
			}
		}

		/// <summary>
		/// Initializes the <see cref="TouchHandler.averageFilter"/> for queue purposes
		/// </summary>
		private void InitializeAverageFilter(Point p)
		{
			// Stops averages from being pulled toward positions from an earlier touch.
			for(int i = 0; i < averageFilter.Length; ++i)
			{
				averageFilter[i] = p;
			}
		}

		/// <summary>
		/// Starts the MouseMove thread if it is not already running
		/// </summary>
		private void StartMouseMove()
		{
			if(isMouseMoveThreadRunning)
				return;

			isMouseMoveThreadRunning = true;
			mouseMoveThread = new Thread(MouseMoveCalculationDelegate);
			mouseMoveThread.Name = "MouseMove";
			mouseMoveThread.IsBackground = true;
			mouseMoveThread.Priority = ThreadPriority.BelowNormal;
			mouseMoveThread.Start();
		}

		/// <summary>
		/// Stops the MouseMove thread if it is running
		/// </summary>
		private void AbortMouseMove()
		{
			// Gives the thread one interval to leave its loop, then aborts it.
			if(!isMouseMoveThreadRunning || mouseMoveThread == null)
			{
				return;
			}

			isMouseMoveThreadRunning = false;
			if(!mouseMoveThread.Join(AnimationInterval))
				mouseMoveThread.Abort();
			mouseMoveThread = null;
		}

		/// <summary>
		/// Starts the Kinetic Animation Thread
		/// </summary>
		private void StartAnimationThread()
		{
			// Set before Start so the loop sees it on its first check.
			isKineticAnimationRunning = true;

			kineticAnimationThread = new Thread(AnimationCalculationDelegate);
			kineticAnimationThread.Name = "Kinetic";
			kineticAnimationThread.IsBackground = true;
			kineticAnimationThread.Priority = ThreadPriority.BelowNormal;

			kineticAnimationThread.Start();
		}

		/// <summary>
		/// Starts the Elastic Animation thread
		/// </summary>
		private void StartElasticAnimationThread()
		{
			isElasticAnimationRunning = true;

			elasticAnimationThread = new Thread(ElasticCalculationDelegate);
			elasticAnimationThread.Name = "Elastic";
			elasticAnimationThread.IsBackground = true;
			elasticAnimationThread.Priority = ThreadPriority.BelowNormal;

			elasticAnimationThread.Start();
		}

		/// <summary>
		/// Determines the best speed to have at the edges of the page
		/// </summary>
		private void FindReturnableTimesAndPoints()
		{
			// Speed in px/ms that reaches the edge in ElasticBoundReturnTime: OffsetX -50 over 200
			// ms gives 0.25 px/ms, 10 px per 40 ms step, 5 steps.
			if(Parent.OffsetX < 0)
				timeToEachEdgeX = -(Parent.OffsetX) / (float)(ElasticBoundReturnTime);
			else if(Parent.OffsetX + Parent.ViewDimensions.Width > Parent.DocumentDimensions.Width)
				timeToEachEdgeX = (Parent.DocumentDimensions.Width - Parent.OffsetX - Parent.ViewDimensions.Width) / 
					(float)(ElasticBoundReturnTime);
			else
				timeToEachEdgeX = 0;

			if(Parent.OffsetY < 0)
				timeToEachEdgeY = -(Parent.OffsetY) / (float)(ElasticBoundReturnTime);
			else if(Parent.OffsetY + Parent.ViewDimensions.Height > Parent.DocumentDimensions.Height)
				timeToEachEdgeY = (Parent.DocumentDimensions.Height - Parent.OffsetY - 
					Parent.ViewDimensions.Height) / (float)ElasticBoundReturnTime;
			else
				timeToEachEdgeY = 0;

			// A new return starts without leftover rounding from PollReturnTime.
			conversionIntToFloatX = 0;
			conversionIntToFloatY = 0;
		}

		/// <summary>
		/// Polls for point velocities that will leave the offsets on their respective edges
		/// </summary>
		/// <returns>The movement for the next animation step</returns>
		private Point PollReturnTime()
		{
			Point xyMovement = Point.Empty;

			// The fraction lost to rounding is carried into the next step: 2.4 moves 2 and carries
			// 0.4, then 2.8 moves 3 and carries -0.2, so no distance is lost over the return.
			float velocityXMovementAlteration = timeToEachEdgeX * AnimationInterval + conversionIntToFloatX;
			xyMovement.X = (int)Math.Round(velocityXMovementAlteration);
			conversionIntToFloatX = velocityXMovementAlteration - xyMovement.X;

			float velocityYMovementAlteration = timeToEachEdgeY * AnimationInterval + conversionIntToFloatY;
			xyMovement.Y = (int)Math.Round(velocityYMovementAlteration);
			conversionIntToFloatY = velocityYMovementAlteration - xyMovement.Y;

			return xyMovement;
		}

		/// <summary>
		/// Checks whether all points in the array are the same
		/// </summary>
		/// <returns>
		/// true if every point in the array is equal to the next one
		/// </returns>
		private bool CheckForEmptyArray(Point[] arr)
		{
			// Also true for arrays of length 0 or 1. The rest thread uses it to detect that the
			// averages have settled.
			for(int i = 0; i < arr.Length - 1; ++i)
			{
				if(arr[i].X != arr[i + 1].X)
					return false;
				if(arr[i].Y != arr[i + 1].Y)
					return false;
			}
			return true;
		}

		/// <summary>
		/// Maps the location of local <see cref="movementIndex"/> in 
		/// <see cref="xDirectionHistory"/> and <see cref="yDirectionHistory"/>.
		/// </summary>
		/// <param name="average">
		/// Stores the direction of the input data into the class
		/// </param>
		private Point DetermineDirection(Point average)
		{
			// Filters jitter. A move under movingThreshold on both axes is only recorded in a ring
			// of directions, and the kept coordinate follows only when every entry in the ring
			// agrees. A larger move fills the ring with its direction, so the kept point follows
			// at once.
			bool xDistanceIsInThreshold = true;
			bool yDistanceIsInThreshold = true;

			Point d = new Point(Math.Abs(lastKeepDirectionXY.X - average.X), Math.Abs(lastKeepDirectionXY.Y - average.Y));

			if(d.X < movingThreshold && d.Y < movingThreshold)
			{
				if(average.X > lastKeepDirectionXY.X)
					xDirectionHistory[movementIndex] = MovingDirection.Positive;
				else if(average.X < lastKeepDirectionXY.X)
					xDirectionHistory[movementIndex] = MovingDirection.Negative;
				else
					xDirectionHistory[movementIndex] = MovingDirection.Zero;

				if(average.Y > lastKeepDirectionXY.Y)
					yDirectionHistory[movementIndex] = MovingDirection.Positive;
				else if(average.Y < lastKeepDirectionXY.Y)
					yDirectionHistory[movementIndex] = MovingDirection.Negative;
				else
					yDirectionHistory[movementIndex] = MovingDirection.Zero;

				for(int i = 0; i < xDirectionHistory.Length - 1; ++i)
				{
					if(xDistanceIsInThreshold &&
						xDirectionHistory[i] != xDirectionHistory[i + 1])
					{
						xDistanceIsInThreshold = false;
					}
					if(yDistanceIsInThreshold && 
						yDirectionHistory[i] != yDirectionHistory[i + 1])
					{
						yDistanceIsInThreshold = false;
					}
				}
				// Ring index wraps over the history length.
				movementIndex = (++movementIndex) % xDirectionHistory.Length; // modulus is used as opposed to (0) return - too much manipulation
			}
			else
			{
				if(average.X > lastKeepDirectionXY.X)
				{
					for(int i = 0; i < xDirectionHistory.Length; ++i)
					{
						xDirectionHistory[i] = MovingDirection.Positive;
					}
				}
				else if(average.X < lastKeepDirectionXY.X)
				{
					for(int i = 0; i < xDirectionHistory.Length; ++i)
					{
						xDirectionHistory[i] = MovingDirection.Negative;
					}
				}
				else
				{
					for(int i = 0; i < xDirectionHistory.Length; ++i)
					{
						xDirectionHistory[i] = MovingDirection.Zero;
					}
				}
				if(average.Y > lastKeepDirectionXY.Y)
				{
					for(int i = 0; i < yDirectionHistory.Length; ++i)
					{
						yDirectionHistory[i] = MovingDirection.Positive;
					}
				}
				else if(average.Y < lastKeepDirectionXY.Y)
				{
					for(int i = 0; i < yDirectionHistory.Length; ++i)
					{
						yDirectionHistory[i] = MovingDirection.Negative;
					}
				}
				else
				{
					for(int i = 0; i < yDirectionHistory.Length; ++i)
					{
						yDirectionHistory[i] = MovingDirection.Zero;
					}
				}
			}

			// Only axes with a consistent direction history move the kept point.
			if(xDistanceIsInThreshold)
			{
				lastKeepDirectionXY.X = average.X;
			}
			if(yDistanceIsInThreshold)
			{
				lastKeepDirectionXY.Y = average.Y;
			}

			return lastKeepDirectionXY;
		}

		/// <summary>
		/// Calulcates the average of the input data
		/// </summary>
		/// <param name="array">The input data</param>
		/// <returns>The average of <paramref name="array"/></returns>
		private Point CalculateAverage(Point[] array)
		{
			Point ave = new Point();

			// Integer division truncates toward zero: 1, 2, 2 averages to 1, and -5 over 3 gives
			// -1.
			int aveSum = 0;
			for(int i = 0; i < array.Length; ++i)
			{
				aveSum += array[i].X;
			}
			ave.X = aveSum / array.Length;

			aveSum = 0;
			for(int i = 0; i < array.Length; ++i)
			{
				aveSum += array[i].Y;
			}
			ave.Y = (aveSum / array.Length);

			return ave;
		}

		#region Mouse Drag Behavior

		/// <summary>
		/// Moves the velocity by the elastic pull minus the braking share; the clamp stops braking
		/// from reversing the direction.
		/// </summary>
		private void AdjustPoint(ref float alteration, float configAlteration, float returnTime)
		{
			if(alteration > 0)
			{
				alteration += returnTime - configAlteration;
				if(alteration < 0)      // Overshoot keeper
					alteration = 0;
			}
			else if(alteration < 0)
			{
				alteration += returnTime - configAlteration;
				if(alteration > 0)      // it has come to a stop.
					alteration = 0;
			}
		}

		private Point CreateAverageOffset(Point newAverage)
		{
			Point returnPoint = newAverage;
			// When nonzero, the new sample may be pulled back to that percentage of the way from
			// the previous average: from 100 toward 120 at 25% gives 105.
			if(MouseMoveLeaveOutPercentage != 0)
			{
				//What is the previous average point that we're working with.
				Point lastPoint = CalculateAverage(averageFilter);

				if(newAverage == lastPoint)
					returnPoint = newAverage;
				else
				{
					// Add this after the last average, this'll adjust outward accordingly... kind of. 
					Point[] filterCopy = new Point[averageFilter.Length + 1];
					// One slot longer so the trial average includes the new point without changing
					// the filter.
					averageFilter.CopyTo(filterCopy, 0);
					filterCopy[filterCopy.Length - 1] = newAverage;

					// This will return the location our new average including
					returnPoint = CalculateAverage(filterCopy);

					// What is the delta: between our new point and our last one
					if(newAverage.X != lastPoint.X && Math.Abs((double)(returnPoint.X - lastPoint.X) / (newAverage.X - lastPoint.X)) * 100 > MouseMoveLeaveOutPercentage)
						returnPoint.X = (int)Math.Round(lastPoint.X + (newAverage.X - lastPoint.X) * MouseMoveLeaveOutPercentage / 100);

					// what is the delta of our average return and the last point?
					if(newAverage.Y != lastPoint.Y && Math.Abs((double)(returnPoint.Y - lastPoint.Y) / (lastPoint.Y - newAverage.Y)) * 100 > MouseMoveLeaveOutPercentage)
						returnPoint.Y = (int)Math.Round(lastPoint.Y + (newAverage.Y - lastPoint.Y) * MouseMoveLeaveOutPercentage / 100);
				}
			}
			else
				returnPoint = newAverage;

			if(averageFilter != null && averageFilter.Length > 0)
			{
				// The result enters the filter and the filter average is returned: with length 3,
				// [0,0,0] plus 30 gives [0,0,30] and 10.
				AddToArray(returnPoint, averageFilter);
				Point newAve = CalculateAverage(averageFilter);

				return newAve;
			}
			return newAverage;
		}

		#endregion

		#region Delegate methods & Extent Checks

		/// <summary>
		/// Calls input TouchEvent where the point 
		/// (<paramref name="xyValues"/>.X, <paramref name="xyValues"/>.Y)
		/// is the current distance the OffsetX and OffsetY travels while
		/// propogating <see cref="TouchEvent"/>\(s\)
		/// </summary>
		private void ReportTouchEvent(Point xyValues)
		{
			// Zero velocity on both axes ends the fling. If an offset is out of bounds the elastic
			// thread takes over and sends KineticComplete itself; otherwise it is sent here.
			if(savedKineticX == 0 && savedKineticY == 0)
			{
				TouchHandler.TouchActionHandler sta = new TouchHandler.TouchActionHandler(Parent.TouchAction);
				isKineticAnimationRunning = false;
				if(ElasticBoundReturnTime > 0)
					InvokingParent.Invoke(new ThreadStart(FindReturnableTimesAndPoints));
				if(ElasticBoundReturnTime <= 0 ||
					(timeToEachEdgeX == 0 && timeToEachEdgeY == 0))
				{
					InvokingParent.Invoke(sta, TouchEventType.KineticComplete,
							trackPoint.X, trackPoint.Y,
							trackPoint.X + xyValues.X, trackPoint.Y + xyValues.Y);
				}
				else
				{
					OutOfBoundsCheck outOfBoundsCheck = new OutOfBoundsCheck(OffsetsAreOutOfBounds);
					bool isOutOfBounds = (bool)InvokingParent.Invoke(outOfBoundsCheck);

					if(isOutOfBounds)
					{
						StartElasticAnimationThread();
					}
				}
			}
			else
			{
				TouchHandler.TouchActionHandler sta = new TouchHandler.TouchActionHandler(Parent.TouchAction);
				InvokingParent.Invoke(sta, TouchEventType.KineticMove,
						trackPoint.X, trackPoint.Y,
						trackPoint.X + xyValues.X, trackPoint.Y + xyValues.Y);
			}
		}

		private void MovePointer(Point xyAlteration)
		{
			// Only an axis that is currently out of bounds moves.
			if(Parent.OffsetX < 0 ||
				Parent.OffsetX + Parent.ViewDimensions.Width > Parent.DocumentDimensions.Width)
			{
				// Snaps to the edge instead of passing it when the step would overshoot.
				if(xyAlteration.X > 0 && Parent.OffsetX + xyAlteration.X > 0)
				{
					Parent.OffsetX = 0;
				}
				else if(xyAlteration.X < 0 && Parent.OffsetX + Parent.ViewDimensions.Width + xyAlteration.X < Parent.DocumentDimensions.Width)
				{
					Parent.OffsetX = Parent.DocumentDimensions.Width - Parent.ViewDimensions.Width;
				}
				else
					Parent.OffsetX += xyAlteration.X;
			}

			if(Parent.OffsetY < 0 ||
				Parent.OffsetY + Parent.ViewDimensions.Height > Parent.DocumentDimensions.Height)
			{
				if(xyAlteration.Y > 0 && Parent.OffsetY + xyAlteration.Y > 0)
				{
					Parent.OffsetY = 0;
				}
				else if(xyAlteration.Y < 0 && Parent.OffsetY + Parent.ViewDimensions.Height + xyAlteration.Y < Parent.DocumentDimensions.Height)
				{
					Parent.OffsetY = Parent.DocumentDimensions.Height - Parent.ViewDimensions.Height;
				}
				else
					Parent.OffsetY += xyAlteration.Y;
			}
		}

		/// <summary>
		/// Clamps a fling step to the overdrag range.
		/// </summary>
		private void SetOffsetXFromKineticDrag(int updatePosition)
		{
			// If the new position is within the reachable range, simply make it happen
			if(updatePosition >= -MaxOverdragDistance &&
				updatePosition + Parent.ViewDimensions.Width <= Parent.DocumentDimensions.Width + MaxOverdragDistance)
			{
				Parent.OffsetX = updatePosition;
			}
			else
			{
				// Territory to the left/up of the reachable range
				if(updatePosition < -MaxOverdragDistance)
					Parent.OffsetX = -MaxOverdragDistance;

				// Territory to the right or down off the reachable range
				else if(updatePosition + Parent.ViewDimensions.Width > Parent.DocumentDimensions.Width + MaxOverdragDistance)
					Parent.OffsetX = Parent.DocumentDimensions.Width - Parent.ViewDimensions.Width + MaxOverdragDistance;

				// Reaching the limit kills this axis' velocity, so the fling ends against the
				// limit.
				savedKineticX = 0;
			}
		}

		private void SetOffsetYFromKineticDrag(int updatePosition)
		{
			// If the new position is within the reachable range, simply make it happen
			if(updatePosition >= -MaxOverdragDistance &&
				updatePosition + Parent.ViewDimensions.Height <= Parent.DocumentDimensions.Height + MaxOverdragDistance)
			{
				Parent.OffsetY = updatePosition;
			}
			else
			{
				// Territory to the left/up of the reachable range
				if(updatePosition < -MaxOverdragDistance)
					Parent.OffsetY = -MaxOverdragDistance;

				// Territory to the right or down off the reachable range
				else if(updatePosition + Parent.ViewDimensions.Height > Parent.DocumentDimensions.Height + MaxOverdragDistance)
					Parent.OffsetY = Parent.DocumentDimensions.Height - Parent.ViewDimensions.Height + MaxOverdragDistance;

				// Reaching the limit kills this axis' velocity, so the fling ends against the
				// limit.
				savedKineticY = 0;
			}
		}

		#endregion

		#region Thread Cleanup Methods

		///
		/// Dispose(bool disposing) executes in two distinct scenarios.
		/// If disposing equals true, the method has been called directly
		/// or indirectly by a user's code. Managed and unmanaged resources
		/// can be disposed.
		/// If disposing equals false, the method has been called by the 
		/// runtime from inside the finalizer and you should not reference 
		/// other objects. Only unmanaged resources can be disposed.
		protected virtual void Dispose(bool disposing)
		{
			// Check to see if Dispose has already been called.
			if(!isDisposed)
			{
				// If disposing equals true, dispose all managed 
				// and unmanaged resources.
				if(disposing)
				{
					// The kinetic thread blocks in Control.Invoke, which cannot finish while the
					// UI thread waits here, so the Join is timed before Abort.
					if(kineticAnimationThread != null)
					{
						isKineticAnimationRunning = false;
						if(!kineticAnimationThread.Join(AnimationInterval))
							kineticAnimationThread.Abort();

						kineticAnimationThread = null;
					}
					if(elasticAnimationThread != null)
					{
						isElasticAnimationRunning = false;
						if(!elasticAnimationThread.Join(AnimationInterval))
							elasticAnimationThread.Abort();

						elasticAnimationThread = null;
					}
				}
				// Set in both paths so a later Dispose does nothing.
				isDisposed = true;
			}
		}

		// Use C# destructor syntax for finalization code.
		~TouchHandler()
		{
			// Simply call Dispose(false).
			Dispose(false);
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}
		#endregion


		//
		// The delegate signatures defined here
		//
		private delegate void TouchActionHandler(TouchEventType touchType, int xCoord,
			int yCoord, int xCoordNext, int yCoordNext);

		private delegate bool OutOfBoundsCheck();

		private delegate void TouchOffsetHandler(int offset);

		private delegate void ElasticOffsetHandler(Point p);

		public delegate void TimerCalculation();
	}
}
