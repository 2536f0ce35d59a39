using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Threading;
using System.ComponentModel;
using System.Windows.Forms;
using EvreRex.Common.Drawing;

namespace EvreRex.Common.ScrollBar
{
    /// <summary>
    /// Base for the scroll indicators. It holds the parent, the configuration, an opacity from 0 to
    /// 100 and a back buffer. It fades by stepping Opacity on a background thread that asks
    /// InvokingControl to redraw after each step.
    /// </summary>
    public abstract class ScrollBar : INotifyPropertyChanged, IDisposable
    {
        //********************************************************************
        //*                                                                  *
        //* T Y P E   D E F I N I T I O N S , E N U M S                      *
        //*                                                                  *
        //********************************************************************

        // --- Private properties, structures and enums
        private enum FadeDirection { FadingIn = 0, FadingOut = 1, StaticVisible = 2, StaticInvisible = 3 };

        //********************************************************************
        //*                                                                  *
        //* C O N S T A N T S                                                *
        //*                                                                  *
        //********************************************************************

        // --- Constant values
        private readonly static Color DefaultBorderColor = Color.FromArgb(64,64,64);
		private readonly static Color DefaultFocusedBorderColor = Color.FromArgb(64, 64, 64);

		//********************************************************************
		//*                                                                  *
		//* F I E L D   D E C L A R A T I O N S                              *
		//*                                                                  *
		//********************************************************************

		// --- Protected properties/fields
		protected Bitmap m_BmpBuffer;
        /// <summary>
        /// Subclasses create the back buffer and its Graphics in Draw. DisposeBackBuffer releases
        /// and nulls both, so the next Draw rebuilds them.
        /// </summary>
        protected Graphics m_gfxBmpBuffer;
        protected DrawingHelper m_DrawingHelper;

		// --- Private properties/fields
        // Specifies the color of the scrollbar. The default color is: RGB(64, 64, 64)
        private Color m_BorderColor = DefaultBorderColor;

        // Specifies when the scrollbar is visible/hidden.
        private Boolean m_Visible = true;
		
        // Specifies the parent window on which the scrollbar is displayed.
        private IScrollable m_Parent;

        // Specifies the control that is used to invoke redraws.
        private DoubleBufferingControl m_invokingControl;        

        // Specifies the frame interval in milliseconds that is used to calculate the fade step widths. The default value is 36.
        private Int32 m_FadeAnimationDuration;

        // Specifies the animation duration of the fadein in milliseconds. The default value is 108.
        private Int32 m_FadeInAnimationDuration;

        // Specifies the animation duration of the fadeout in milliseconds The default value is 219.
        private Int32 m_FadeOutAnimationDuration;

        // Specifies whether the object was disposed.
        private Boolean m_Disposed;

        // Specifies the step size that is used to fade in the scrollbar on each repaint.
        private Int32 m_FadeInStepWidth;

        // Specifies the step size that is used to fade out the scrollbar on each repaint.
        private Int32 m_FadeOutStepWidth;

        // Specified the current fade status of the ScrollBar
        private FadeDirection m_FadeState;

        // Lock object for property manipulation.
        private object m_ManipulatePropertyLockObject;

        // Semaphore that indicates whether a scrollbar is currently fading in/out so that when a new fade thread should be created
        // we then have to wait until the current thread ended ...
        private Boolean m_bFadeProcedureRunning = false;

        // A thread for automatically fading in/out a scrollbar when the specific content is scrolled.
        private Thread m_tFadeInOutProcedure;

        // The opacity level (the higher the value, the smoother the fadein/out procedure should be).
        private Int32 m_Opacity;

        // Specifies configuration for the scroll bars
        private ScrollBarConfiguration m_scrollBarConfiguration;

        // --- Events
        private PropertyChangedEventHandler m_propertyChanged;
        
        // --- Constructor

        public ScrollBar(IScrollable parent, DoubleBufferingControl invokingControl)
        {
            // Assigning Parent hooks Resize on Control parents and drops the back buffer; the
            // buffer fields are still null at this point.
            this.Parent = parent;
            this.InvokingControl = invokingControl;
            this.m_DrawingHelper = new DrawingHelper();            
                        
            //
			// Default initializations
			this.m_FadeAnimationDuration = 36;
            // Defaults are a 36 ms frame interval plus 108 ms fade-in and 219 ms fade-out
            // durations; step widths are derived from these when a fade starts.
            this.m_FadeInAnimationDuration = 108;
            this.m_Disposed = false;
            this.m_FadeOutAnimationDuration = 219;
            this.m_bFadeProcedureRunning = false;
            m_ManipulatePropertyLockObject = new object();
            this.ScrollBarConfiguration = new ScrollBarConfiguration();                        

            // The field already starts at 0, so this raises no event.
            Opacity = 0;
        }

        public virtual ScrollBarConfiguration ScrollBarConfiguration
        {
            get
            {
                return this.m_scrollBarConfiguration;
            }
            set
            {
                // A null configuration is refused with ArgumentException.
                if (value == null)
                {
                    throw new ArgumentException("Invalid argument!");
                }

                if (value != this.m_scrollBarConfiguration)
                {
                    // The old configuration is unhooked so its changes no longer reach this bar.
                    if (this.m_scrollBarConfiguration != null)
                    {
                        this.m_scrollBarConfiguration.PropertyChanged -=
                            new PropertyChangedEventHandler(m_scrollBarConfiguration_PropertyChanged);
                    }

                    this.m_scrollBarConfiguration = value;
                    this.m_scrollBarConfiguration.PropertyChanged +=
                        new PropertyChangedEventHandler(m_scrollBarConfiguration_PropertyChanged);
                }
            }
        }

        public DoubleBufferingControl InvokingControl
        {
            get { return this.m_invokingControl; }
            set { this.m_invokingControl = value; }
        }

		/// <summary>
		/// Clamped to 0 to 100 and used as a percentage: 130 is stored as 100 and -5 as 0.
		/// </summary>
		public Int32 Opacity
		{
			get
			{
				return this.m_Opacity;
			}
			set
			{
				// Reset opacity only when value has changed
				if (this.m_Opacity != value)
				{
					// Not bigger than z... (actually byte with 0 - 255 but 'real' w%) and no negative values
					if (value < 0)
					{
						this.m_Opacity = 0;
					}
					else if (value > 100)
					{
						this.m_Opacity = 100;
					}
					else
					{
						this.m_Opacity = value;
					}

					// Also raised from the fade thread, so subscribers may run off the UI thread.
					this.OnPropertyChanged(new PropertyChangedEventArgs("ScrollBarControl_Opacity"));
				}
			}
		}

		public Boolean Visible
		{
			get
			{
				return this.m_Visible;
			}
			set
			{
				if (this.m_Visible != value)
				{
					this.m_Visible = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("ScrollBarControl_Visible"));
				}
			}
		}

        public IScrollable Parent
        {
            get { return this.m_Parent; }
            set 
            {
                if (this.m_Parent != value)
                {
                    // Only Control parents get a Resize handler; a resize drops the back buffer
                    // because its size follows the view.
                    if (this.m_Parent != null && this.m_Parent is Control)
                    {
                        (this.m_Parent as Control).Resize -= new EventHandler(ListBoxControl_Resize);
                    }

                    this.m_Parent = value;
                    DisposeBackBuffer();

                    if (this.m_Parent is Control)
                    {
                        (this.m_Parent as Control).Resize += new EventHandler(ListBoxControl_Resize);
                    }
                        
                }
            }
        }

        public Int32 FadeInAnimationDuration
        {
            get
            {
                return this.m_FadeInAnimationDuration;
            }

            set
            {
                // Read as the pause after each fade-in step and when FadeIn computes the step
                // width. A new value changes the pauses of a running fade but not its step.
                if (value != this.m_FadeInAnimationDuration)
                {
                    this.OnPropertyChanged(new PropertyChangedEventArgs("ScrollBar_FadeInAnimationDuration"));
                    this.m_FadeInAnimationDuration = value;
                }
            }
        }

        public Int32 FadeOutAnimationDuration
        {
            get
            {
                return this.m_FadeOutAnimationDuration;
            }

            set
            {
                // Used the same way for fading out.
                if (value != this.m_FadeOutAnimationDuration)
                {
                    this.m_FadeOutAnimationDuration = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("ScrollBar_FadeOutAnimationDuration"));
                }
            }
        }

        /// <summary>
        /// The following method is used to fade in a scrollbar (make the scrollbar visible without
        /// that its harsh and unpleasent for the eye).
        /// </summary>
        public virtual void FadeIn()
        {
            // With AlwaysVisible no fade runs; opacity is set when the behavior changes instead.
            if (this.ScrollBarConfiguration.ScrollBarBehavior == ScrollBarVisibilityEnum.AlwaysVisible)
            {
                return;
            }

            // A running fade is stopped before the state and step width it reads are changed.
            StopFadingThread();
            this.m_FadeState = FadeDirection.FadingIn;
            // Step = floor(MaxOpacity × frame interval / fade-in duration): MaxOpacity 100 with
            // defaults gives floor(100 × 36 / 108) = 33.
            this.m_FadeInStepWidth = (Int32) Math.Floor((double)this.ScrollBarConfiguration.MaxOpacity*(double)GetFadeAnimationDuration()/FadeInAnimationDuration);            
            // Create a thread for asynchronous execution
            StartNewFadeThreadAndContinueFade();
        }

        /// <summary>
        /// The following method is used to fade out (regularly hide the scroll bar but without
        /// making it too unpleasent for the eye).
        /// </summary>
        public void FadeOut()
        {
            if (this.ScrollBarConfiguration.ScrollBarBehavior == ScrollBarVisibilityEnum.AlwaysVisible)
            {
                return;
            }

            StopFadingThread();
            this.m_FadeState = FadeDirection.FadingOut;
            // Negative so it can be added to Opacity: floor(100 × 36 / 219) = 16 gives -16.
            this.m_FadeOutStepWidth = -(Int32) Math.Floor((double) this.ScrollBarConfiguration.MaxOpacity*(double) GetFadeAnimationDuration()/FadeOutAnimationDuration);                
            // Create a thread for asynchronous execution
            StartNewFadeThreadAndContinueFade();
        }
        
        public event PropertyChangedEventHandler PropertyChanged 
        {
            add { m_propertyChanged += value; }
            remove { m_propertyChanged -= value; }
        }

        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            //
            // Calls Microsoft's muticast delegate mechanism to event all registered subscribers.            
            if (m_propertyChanged != null)
            {
                m_propertyChanged(this, e);                
            }
        }

        private Int32 GetFadeAnimationDuration()
        {
            return this.m_FadeAnimationDuration;
        }
        
        private void SetFadeAnimationDuration(Int32 duration)
        {
            this.m_FadeAnimationDuration = duration;
        }
        
        /// <summary>
        /// The following method is used to perform the asynchronous execution of the fadein/out procedure.
        /// </summary>
        private void StartNewFadeThreadAndContinueFade()
        {
            // Set before the thread starts so a StopFadingThread call right after sees a running
            // fade.
            this.m_bFadeProcedureRunning = true;
            ThreadStart fadeProc = delegate
            {
                // Check if the current opacity level is NOT already at its end mark.
                while(this.m_bFadeProcedureRunning && this.m_FadeState == FadeDirection.FadingIn && Opacity < this.ScrollBarConfiguration.MaxOpacity)
                {
                    // The last step is cut to MaxOpacity: 0, 33, 66, 99, then 100.
                    if (Opacity + this.m_FadeInStepWidth > this.ScrollBarConfiguration.MaxOpacity)
                    {
                        this.Opacity = this.ScrollBarConfiguration.MaxOpacity;
                    }
                    else
                    {
                        this.Opacity += this.m_FadeInStepWidth;
                    }
                    // Invoke blocks until the UI thread has run RedrawBackground.
                    InvokingControl.Invoke(new MethodInvoker(this.InvokingControl.RedrawBackground));
                    // The pause is the whole fade-in duration, so with defaults and MaxOpacity 100
                    // a fade-in takes four pauses of 108 ms.
                    Thread.Sleep(FadeInAnimationDuration);
                }
                // Fade out the scrollbar if requested ...
                while (this.m_bFadeProcedureRunning && this.m_FadeState == FadeDirection.FadingOut && Opacity > 0)
                {
                    // NOTE: Make sure that we don't get smaller than 0 ...
                    if (Opacity + this.m_FadeOutStepWidth < 0)
                    {
                        this.Opacity = 0;
                    }
                    else
                    {
                        this.Opacity += this.m_FadeOutStepWidth;
                    }
                    InvokingControl.Invoke(new MethodInvoker(this.InvokingControl.RedrawBackground));
                    // With defaults and MaxOpacity 100 the fade-out steps by 16 from 100 and takes
                    // seven pauses of 219 ms.
                    Thread.Sleep(FadeOutAnimationDuration);                                        
                }

                // Cleared on every exit, whether the target was reached or StopFadingThread
                // cleared the flag.
                this.m_bFadeProcedureRunning = false;
            };

            this.m_tFadeInOutProcedure = new Thread(fadeProc);
            this.m_tFadeInOutProcedure.Name = "ScrollBar_FadeProcedureThread";
            // A background thread does not keep the process alive.
            this.m_tFadeInOutProcedure.IsBackground = true;
            this.m_tFadeInOutProcedure.Priority = ThreadPriority.BelowNormal;
            this.m_tFadeInOutProcedure.Start();
        }

        /// <summary>
        /// Returns at once when no fade is running. Otherwise it clears the flag so the loops leave
        /// at their next check. It waits one frame interval (36 ms by default) and aborts the
        /// thread if it has not ended by then.
        /// </summary>
        private void StopFadingThread()
        {
            if(this.m_tFadeInOutProcedure == null || !this.m_bFadeProcedureRunning)
            {
                return;
            }

            // Check if a fadein/out thread has been launched.
            if (m_tFadeInOutProcedure != null)
            {
                // Interrupt the running fadein/out thread.
                this.m_bFadeProcedureRunning = false;
                // Wait for any pending requests...so that when changing to another fade state weASAP should
                // get finished ...
                if(!this.m_tFadeInOutProcedure.Join(GetFadeAnimationDuration()))
                {
                    this.m_tFadeInOutProcedure.Abort();
                    this.m_tFadeInOutProcedure = null;
                }
            }
        }

        private void m_scrollBarConfiguration_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Configuration changes are re-raised with a "ScrollBarConfiguration_" prefix; a
            // ScrollBarBehavior change sets opacity directly, without a fade.
            this.OnPropertyChanged(new PropertyChangedEventArgs("ScrollBarConfiguration_" + e.PropertyName));

            // Change to visible in case of AlwaysVisible
            if (e.PropertyName == "ScrollBarBehavior")
            {
                if (this.ScrollBarConfiguration.ScrollBarBehavior == ScrollBarVisibilityEnum.AlwaysVisible)
                {
                    this.Opacity = this.ScrollBarConfiguration.MaxOpacity;
                }
                else if (this.ScrollBarConfiguration.ScrollBarBehavior == ScrollBarVisibilityEnum.VisibleDuringScrolling)
                {
                    this.Opacity = 0;
                }
            }
        }

        /// <summary>
        /// True on every platform other than Windows CE.
        /// </summary>
        protected virtual Boolean IsDesignMode
        {
            get
            {
                // Is in design mode?
                return !((PlatformID)System.Environment.OSVersion.Platform == PlatformID.WinCE);
            }
        }

        private void ListBoxControl_Resize(object sender, EventArgs e)
        {
            DisposeBackBuffer();
        }

        /// <summary>
        /// Repeated calls do nothing once both fields are null.
        /// </summary>
        protected virtual void DisposeBackBuffer()
        {
            if (m_gfxBmpBuffer != null)
            {
                m_gfxBmpBuffer.Dispose();
                m_gfxBmpBuffer = null;
            }

            if (m_BmpBuffer != null)
            {
                m_BmpBuffer.Dispose();
                m_BmpBuffer = null;
            }
        }

        // Public methods

        public abstract void Draw(Graphics gr);

        /// <summary>
        /// This method is used to release (dispose) resources of the image control.
        /// </summary>
        public void Dispose()
        {
            // Call custom dispose method with true as argument (managed resources will also be disposed)
            this.Dispose(true);
            // Tell the GC that this instance was manually disposed (dispose was called by program) and
            // thus, make the Garbage Collector prevent the finalizer from being called (more performant)
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// This method contains the logic to dispose resources held by the instance.
        /// This method must not be called by user code, it has to be called by the instance its self.
        /// It is encouraged to call this method when a flat C++ like delete is needed (for example
        /// but not limited to using in a using(){} statement).
        /// </summary>
        /// <param name="bDisposing">True when managed resources should also be released (be disposed)</param>
        protected virtual void Dispose(Boolean bDisposing)
        {
            // Check if dispose was called by a program (user code) or by Garbage Collector
            if (!m_Disposed)
            {
                // The fade thread is stopped first so no further steps redraw while the buffers
                // are released.
                StopFadingThread();
                // Free backBuffer
                DisposeBackBuffer();

                // Release all resources held by the instance
                if (m_DrawingHelper != null)
                {
                    this.m_DrawingHelper.Dispose();
                    this.m_DrawingHelper = null;
                }

                // Unhooks Resize so the parent no longer calls into this instance.
                if(this.m_Parent != null && this.m_Parent is Control)
                {
                    ((Control)this.m_Parent).Resize -= new EventHandler(ListBoxControl_Resize);
                }

                // Set m_Disposed flag. Thus, the method won't be executed again
                // when called again (inside of destructor)
                m_Disposed = true;
            }
        }
        
        // --- Destructor, called by the GC when a class instance gets removed from the managed heap
        ~ScrollBar()
        {
            // Call custom dispose method with false as argument (only release unmanaged resources)
            Dispose(false);
        }        
    }
}
