using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common.Drawing;

namespace EvreRex.Common
{
	/// <summary>
	/// Base control that paints its background and foreground through cached off-screen buffers.
	/// </summary>
	public abstract class DoubleBufferingControl : UserControl, IControlBitmap
	{
        #region P/Invoke

        // GetWindowLong: Retrieves information about the specified window.
        [DllImport("coredll.dll", EntryPoint = "GetWindowLong")]
        static extern IntPtr GetWindowLong(IntPtr hWnd, int nIndex);

        /// <summary>
        /// This overload shares the GetWindowLong entry point but passes a single value; it is
        /// called before SetWindowLong in both the install and restore paths.
        /// </summary>
        [DllImport("coredll.dll", EntryPoint = "GetWindowLong")]
        static extern void GetWindowLong(uint value);

        // SetWindowLong: Changes an attribute of the specified window.
        [DllImport("coredll.dll", EntryPoint = "SetWindowLong")]
        static extern int SetWindowLong(IntPtr hWnd, int nIndex, IntPtr dwNewLong);

        // CallWindowProc: Passes message information to the specified window procedure.
        [DllImport("coredll.dll", CharSet = CharSet.Unicode)]
        static extern IntPtr CallWindowProc(IntPtr lpPrevWndFunc, IntPtr hWnd,
                                            uint Msg, IntPtr wParam, IntPtr lParam);

        // GetGestureInfo: Fills the GestureInfo structure with information about a touch gesture.
        [DllImport("coredll.dll", CharSet = CharSet.Unicode)]
        static extern int GetGestureInfo(IntPtr lParam,[In, Out]IntPtr pGestureInfo);

        // EnableGestures: Enables one or more gestures for a specified window.
        [DllImport("coredll.dll", EntryPoint = "EnableGestures", SetLastError = true)]
        static extern bool EnableGestures(IntPtr hwnd, UInt64 enableGestureFlags,
                                               uint blockDependentGesturesFlags);

        // BitBlt: Transfers pixels from a source device context into a destination device context.
        [DllImport("coredll.dll", EntryPoint = "BitBlt", SetLastError = true)]
        public static extern bool BitBlt(IntPtr hdcDest, int nXDest, int nYDest, int nWidth, int nHeight,
                                         IntPtr hdcSrc, int nXSrc, int nYSrc, int dwRop);
        #endregion

        #region Gesture fields and Event definition
        // Window message carrying gesture information
        private const uint WM_GESTURE = 0x119;

        // Index of the window procedure for GetWindowLong/SetWindowLong
        private const int GWL_WNDPROC = -4;

        // Gesture identifiers
        private const uint GID_BEGIN = 1;
        private const uint GID_END = 2;
        private const uint GID_ZOOM = 3;
        private const uint GID_PAN = 4;
        private const uint GID_PANINERTIA = 5;
        private const uint GID_TWOFINGERTAP = 6;
        private const uint GID_DOUBLETAP = 8;
        private const uint GID_PRESSANDTAP = 9;
        private const uint GID_ROTATE = 10;
        private const uint GID_DOUBLESTAR_ALT = 11;

        // Pointer of the original procedure
        static IntPtr _originalMessageHandler = IntPtr.Zero;

        // Gesture message handler kept alive while it is installed
        static WindowProcDelegate _gestureMessageHandler;

        // Gesture message handler delegate definition
        delegate IntPtr WindowProcDelegate(
            IntPtr hwnd, uint msg, IntPtr wParam, IntPtr lParam);

        // Member variables for distance calculated with gesture
        private int m_DistanceH = 0;
        private int m_DistanceV = 0;

        // Previous state to check effectiveness
        uint _check = 0;

        // Mode of gesture recognition
        // this also determines whether to set new window procedure
        private bool _enableGestureCapture = false;
        /// <summary>
        /// Static, so one failed install or restore turns gesture capture off for every instance of
        /// this control.
        /// </summary>
        private static bool _multipletouchIsSupported = true;

        #region Gesture Events' definition

        /// <summary>
        /// Occurs when a pan gesture is detected on the control.
        /// </summary>
        public event EventHandler<GestureEventArgs> Pan;

        /// <summary>
        /// Raises the <see cref="Pan"/> event.
        /// </summary>
        /// <param name="e">A <see cref="GestureEventArgs"/> containing event data.</param>
        protected virtual void OnPan(GestureEventArgs e)
        {
            if (Pan != null)
            {
                Pan(this, e);
            }
        }

        /// <summary>
        /// Occurs when a gesture starts.
        /// </summary>
        public event EventHandler<GestureEventArgs> GestureBegin;

        /// <summary>
        /// Raises the <see cref="GestureBegin"/> event.
        /// </summary>
        /// <param name="e">A <see cref="GestureEventArgs"/> containing event data.</param>
        protected virtual void OnGestureBegin(GestureEventArgs e)
        {
            if (GestureBegin != null)
            {
                GestureBegin(this, e);
            }
        }

        /// <summary>
        /// Occurs when a gesture ends.
        /// </summary>
        public event EventHandler<GestureEventArgs> GestureEnd;

        /// <summary>
        /// Raises the <see cref="GestureEnd"/> event.
        /// </summary>
        /// <param name="e">A <see cref="GestureEventArgs"/> containing event data.</param>
        protected virtual void OnGestureEnd(GestureEventArgs e)
        {
            if (GestureEnd != null)
            {
                GestureEnd(this, e);
            }
        }

        #endregion
        #endregion

        private System.ComponentModel.IContainer components;

		private bool disposed;

		private Control prevParent;

		[Obsolete("Appearance of the parent is not stored in the DoubleBufferingControl any more.")]
		protected System.Drawing.Bitmap m_BmpParent;
		protected System.Drawing.Graphics gfxParent;
		protected System.Drawing.Bitmap m_BmpBackground;
		protected System.Drawing.Graphics gfxBackground;
		protected System.Drawing.Bitmap m_BmpControlBitmap;
		protected System.Drawing.Graphics gfxControl;
		protected System.Drawing.Bitmap m_BmpForeground;
		protected System.Drawing.Graphics gfxForeground;

		protected bool DirtyBackground;
		protected bool DirtyForeground;
		[Obsolete("This data member is obsolete. Appearance of the parent isn't stored in the memory any more.")]
		protected bool DirtyParent;

		private byte opacity=100;
		private byte backgroundOpacity=100;
		private bool cacheForeground = true, cacheBackground = true, cacheControlBuffer = true;
		protected bool DoubleBufferingEnabled = true;

		protected Size m_OldSize = Size.Empty;
		protected Point m_OldLocation = Point.Empty;

		private bool parentBgNeeded = true;

        // User interface event dispatcher
		public event GraphicsChangedEventHandler GraphicsChanged;

		/// <summary>
		/// Draws the foreground of this control.
		/// </summary>
		protected abstract void Draw(Graphics gxOff);

		/// <summary>
		/// Draws the background of this control.
		/// </summary>
		protected abstract void DrawBackGround(Graphics gxBack);
		
		/// <summary>
		/// Initialize control
		/// </summary>
		public DoubleBufferingControl()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			// The Reset methods go through the property setters; because the fields already hold
			// true, the setters see no change and free nothing.
			ResetCacheBackground();
			ResetCacheForeground();
			ResetCacheControlBuffer();

            // Control never generates a double-buffering if control is in design time
            DoubleBufferingEnabled = System.Environment.OSVersion.Platform == PlatformID.WinCE;

			m_BmpBackground=null;
			m_BmpForeground=null;
			m_BmpControlBitmap=null;

			DirtyBackground=true;
			DirtyForeground=true;

			disposed=false;
		}
       
		#region Designer generated code
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
        }
		#endregion

        #region Event handlers

        #region GraphicsChanged
        /// <summary>
        /// Fires when graphics have changed. Suited for handling within a parent container.
        /// </summary>
		protected virtual void OnGraphicsChanged(System.EventArgs e)
		{
			if(GraphicsChanged!=null)
				GraphicsChanged(this, e);
		}
        
        #endregion
        
        #endregion

        #region Getters and Setters for cachings
        /// <summary>
        /// Gets the double buffer of this control using the given clipping rectangle.
        /// </summary>
		public void GetMyBackground(Graphics gfx, Rectangle area)
		{

			// Without a cached control bitmap the control is painted into a temporary 24-bit
			// bitmap and only the requested area is copied out.
			if(m_BmpControlBitmap==null || !DoubleBufferingEnabled)
			{
                Bitmap bmpControl = new Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
                try
                {
                    using (Graphics gfxControl = Graphics.FromImage(bmpControl))
                    {
                        // Calling OnPaint here may itself build or free the cached buffers,
                        // depending on the cache settings.
                        OnPaint(new PaintEventArgs(gfxControl, area)); // this DoubleBufferingControl's graphical parts
                        // Put buffer graphics onto object that should draw it on screen (e.g. a form or container control) 
                        gfx.DrawImage(bmpControl,
                            new Rectangle(0, 0, area.Width, area.Height), area, GraphicsUnit.Pixel);
                    }
                }
                finally
                {
                    bmpControl.Dispose();
                }
			}
			else
			{
				// The cached bitmap already holds the whole control, so only the requested area is
				// copied to the target origin.
				gfx.DrawImage(m_BmpControlBitmap,0,0,area,GraphicsUnit.Pixel);
			}
		}
        
        #endregion

        #region Parent's background handling
		public virtual void RedrawParentBackground()
		{
			RedrawBackground();
		}

        #endregion

        #region Background handling
		public virtual void RedrawBackground()
		{
			DirtyBackground=true;
			DirtyForeground=true;
			Invalidate();
		}
        #endregion
        
        #region Cache handling

        #region Cache forced creation
        public void CreateBuffers()
        {
            // The buffers are created before they are filled, because the redraw methods below
            // only draw into buffers that already exist.
            if (CacheControlBuffer)
            {
                setControlBuffer();
            }
            if (CacheBackground)
            {
                setBackgroundBuffer();
            }
            if (CacheForeground)
            {
                setForegroundBuffer();
            }
            redrawBackgroundBuffer();
            redrawForegroundBuffer();
        }
        
        #endregion

        #region Properties for caching behaviours
        /// <summary>
        /// Gets/sets in the range from 0 to 100 how opaque this background is, i.e. 0 means it is invisible,
        /// 100 means it is completely painted (best performance).
        /// </summary>
		public virtual byte BackgroundOpacityPercent
		{
			get
			{
				return backgroundOpacity;
			}
			set
			{
				// Only changes within 0 to 100 are accepted; other values are silently ignored and
				// cause no redraw. The byte type already rules out negatives.
				if(value!=this.backgroundOpacity && value<=100 && value>=0)
				{
					this.backgroundOpacity = value;
					RedrawBackground();
				}
			}
		}
        /// <summary>
        /// Returns true, if background opacity must be serialized.
        /// </summary>
		protected virtual bool ShouldSerializeBackgroundOpacityPercent() 
		{
			// Serialized only when it differs from the default of 100.
			return BackgroundOpacityPercent != 100;
		}

        /// <summary>
        /// Resets background opacity percent.
        /// </summary>
		protected virtual void ResetBackgroundOpacityPercent() 
		{
			BackgroundOpacityPercent = 100;
		}

        /// <summary>
        /// Gets/sets in the range from 0 to 100 how opaque this foreground is, i.e. 0 means it is invisible,
        /// 100 means it is completely painted (best performance).
        /// </summary>
		public virtual byte OpacityPercent
		{
			get
			{
				return opacity;
			}
			set
			{
				if(value!=this.opacity && value<=100 && value>=0)
				{
					this.opacity = value;
					RedrawForeground();
				}
			}
		}
        /// <summary>
        /// Returns true, if opacity values must be serialized.
        /// </summary>
		protected virtual bool ShouldSerializeOpacityPercent() 
		{
			return OpacityPercent != 100;
		}

        /// <summary>
        /// Resets opacity to standard value 100 percent.
        /// </summary>
		protected virtual void ResetOpacityPercent() 
		{
			OpacityPercent = 100;
		}

        /// <summary>
        /// If true, the control creates a buffer of the foreground drawing.
        /// </summary>
		public virtual bool CacheForeground
		{
			get
			{
				return cacheForeground;
			}
			set
			{
				if(cacheForeground!=value)
				{
					cacheForeground = value;
					// Turning caching off frees the buffer at once; turning it on only marks the
					// background dirty so the next paint rebuilds everything.
					if(!cacheForeground)
					{
						freeForegroundBuffer();
					}
					else
					{
						// Marking the background dirty makes OnPaint rebuild the background and
						// the control buffer before it draws the foreground.
						DirtyBackground=true;
					}
				}
			}
		}
        /// <summary>
        /// Returns true, if CacheForeground must be serialized
        /// </summary>
		protected virtual bool ShouldSerializeCacheForeground() 
		{
			return !CacheForeground;
		}

        /// <summary>
        /// Resets CacheForeground to standard value (true) which generates a foreground buffer.
        /// </summary>
		protected virtual void ResetCacheForeground() 
		{
			CacheForeground = true;
		}

        /// <summary>
        /// If true, the control creates a buffer of the background drawing.
        /// </summary>
		public virtual bool CacheBackground
		{
			get
			{
				return cacheBackground;
			}
			set
			{
				if(cacheBackground!=value)
				{
					cacheBackground = value;
					if(!cacheBackground)
					{
						freeBackgroundBuffer();
					}
					else
					{
						DirtyBackground=true;
					}
				}
			}
		}
        /// <summary>
        /// Returns true, if CacheBackground must be serialized
        /// </summary>
		protected virtual bool ShouldSerializeCacheBackground() 
		{
			return !CacheBackground;
		}

        /// <summary>
        /// Resets CacheBackground to standard value (true) which generates a background buffer.
        /// </summary>
		protected virtual void ResetCacheBackground() 
		{
			CacheBackground = true;
		}

        /// <summary>
        /// If true, the control keeps a buffer of the whole control drawing.
        /// </summary>
		public virtual bool CacheControlBuffer
		{
			get
			{
				return cacheControlBuffer;
			}
			set
			{
				if(cacheControlBuffer!=value)
				{
					cacheControlBuffer = value;
					// Only switching off frees anything; switching on lets the next paint create
					// the buffer.
					if(!cacheControlBuffer)
					{
						freeWholeBuffer();
					}
				}
			}
		}
        /// <summary>
        /// Returns true, if CacheControlBuffer must be serialized
        /// </summary>
		protected virtual bool ShouldSerializeCacheControlBuffer() 
		{
			return !CacheControlBuffer;
		}

        /// <summary>
        /// Resets CacheControlbuffer to standard value (true) which generates a control buffer.
        /// </summary>
		protected virtual void ResetCacheControlBuffer() 
		{
			CacheControlBuffer = true;
		}
        #endregion

        #endregion

        #region Gesture capture property

        /// <summary>
        /// Gets/sets whether the control captures touch gestures and raises gesture events.
        /// </summary>
        public bool EnableGestureCapture
        {
            get
            {
                return _enableGestureCapture;
            }
            set
            {
                // Once multitouch has been found unsupported, every attempt to enable capture is
                // refused and the value stays false.
                if (!_multipletouchIsSupported)
                {
                    _enableGestureCapture = false;
                    return;
                }
                if (_enableGestureCapture != value)
                {
                    if (value)
                    {
                        // A failed install also disables gestures for all instances through the
                        // shared static flag.
                        if (!installGestureHandler())
                        {
                            _multipletouchIsSupported = false;
                            _enableGestureCapture = false;
                        }
                        else
                        {
                            _enableGestureCapture = true;
                        }
                    }
                    else
                    {
                        // A failed restore disables gestures for all instances, but capture is
                        // reported off either way.
                        if (!restoreWindowProc())
                        {
                            _multipletouchIsSupported = false;
                        }
                        _enableGestureCapture = false;
                    }
                }
            }
        }

        /// <summary>
        /// Returns true, if EnableGestureCapture must be serialized
        /// </summary>
        protected virtual bool ShouldSerializeEnableGestureCapture()
        {
            return EnableGestureCapture;
        }

        /// <summary>
        /// Resets EnableGestureCapture to standard value (false).
        /// </summary>
        protected virtual void ResetEnableGestureCapture()
        {
            EnableGestureCapture = false;
        }

        #endregion

        #region Gesture methods

        /// <summary>
        /// Control's routine to handle window messages of focused or overlapping
        /// controls if gesture capturing mode is enabled.
        /// </summary>
        /// <param name="hwnd">
        /// hwnd A handle to the window procedure that receives the message.
        /// </param>
        /// <param name="msg">
        /// The message. For a list of the system-defined window messages, see
        /// System-Defined Messages. 
        /// </param>
        /// <param name="wParam">
        /// Additional message information. The content of this parameter depends on
        /// the value of the msg parameter. 
        /// </param>
        /// <param name="lParam">
        /// Additional message information. The content of this parameter depends on
        /// the value of the message parameter. 
        /// </param>
        /// <returns>
        /// The return value of messages, usually handled value or 0
        /// </returns>
        private IntPtr HandleGestureMessage(IntPtr hwnd, uint msg, IntPtr wParam, IntPtr lParam)
        {
            // When capture is off or unsupported, every message goes straight to the original
            // procedure at the end of this method.
            if (_multipletouchIsSupported && _enableGestureCapture)
            {
                // Messages except WM_GESTURE is directed
                // into original message handler without any treatement.
                if (msg != WM_GESTURE)
                {
                    // Prevents re-processing message after GestureEvents are generated
                    if (_check == GID_BEGIN)
                    {
                        // Nothing - Wraped Event handlers are most likely processed now
                        return IntPtr.Zero;
                    }
                    else
                    {
                        return CallWindowProc(_originalMessageHandler, hwnd, msg, wParam, lParam);
                    }
                }

                // gi will be set with GetGesureInfo()
                GestureInfo gi = new GestureInfo();

                // Get GestureInfo
                bool bResult = CallGetGestureInfo(ref gi, lParam);
                if (bResult)
                {
                    // The gesture type is stored before the events run, so messages sent during
                    // the handlers already see the new state.
                    _check = gi.gestureType;
                    GestureProcessInPanning(ref gi);
                }
                else
                {
                    // If GetGestureInfo fails, gesture handling is turned off for all instances,
                    // but this message is still forwarded.
                    _multipletouchIsSupported = false;
                }

            }

            // Message of down is directed into original window procedure
            return CallWindowProc(_originalMessageHandler, Handle, msg, wParam, lParam);
        }

        /// <summary>
        /// Event handler for the <seealso cref="GestureBegin"/> event call
        /// </summary>
        /// <param name="gi">
        /// A <see cref="GestureInfo"/> that is passed from <seealso cref="HandleGestureMessage"/>.
        /// </param>
        /// <remarks>
        /// This method handles all instances of gesture events and calls 
        /// associated event codes.
        /// </remarks>
        bool GestureProcessInPanning(ref GestureInfo gi)
        {
            GestureEventArgs gestureEvt;

            // Checks if it should draw caret for each action result
            bool result = false;

            // Only begin, pan and end raise events. The other known types return true without an
            // event, and unknown types return false.
            switch (gi.gestureType)
            {
                case GID_BEGIN:
                    {
                        // Gets starting point of the current motion
                        GetDistanceFromGestureInfo(gi);
                        // All three events get their distances from the same 64-bit argument
                        // field, split by GetDistanceFromGestureInfo.
                        gestureEvt = new GestureEventArgs(false, gi.position.x, gi.position.y, m_DistanceV, m_DistanceH);
                        // Event Call
                        OnGestureBegin(gestureEvt);
                        result = gestureEvt.Handled;
                        break;
                    }

                case GID_DOUBLESTAR_ALT: { result = true; break; } // Last action is not handled
                case GID_END:
                    {
                        // Calculate there whether this motion was pan or mouse click.
                        // User may use these calculated data. 
                        GetDistanceFromGestureInfo(gi);

                        //Start EventType
                        gestureEvt = new GestureEventArgs(false, gi.position.x, gi.position.y, m_DistanceV, m_DistanceH);
                        
                        OnGestureEnd(gestureEvt);
                        result = gestureEvt.Handled;
                        break;
                    }

                case GID_PRESSANDTAP: { result = true; break; } // Last action is not handled
                case GID_PAN:
                    {
                        // Gets starting point of the current motion
                        GetDistanceFromGestureInfo(gi);
                        gestureEvt = new GestureEventArgs(false, gi.position.x, gi.position.y, m_DistanceV, m_DistanceH);
                        // Event Call
                        OnPan(gestureEvt);
                        result = gestureEvt.Handled;
                        break;
                    }

                case GID_PANINERTIA: { result = true; break; } // Last action is not handled
                case GID_DOUBLETAP: { result = true; break; } // Last action is not handled
                case GID_ROTATE: { result = true; break; } // Last action is not handled
                case GID_TWOFINGERTAP: { result = true; break; } // Last action is not handled
                case GID_ZOOM: { result = true; break; } // Last action is not handled
            }
            return result;
        }

        /// <summary>
        /// Gets motion info as List
        /// </summary>
        /// <param name="gi">
        /// A <see cref="GestureInfo"/> that is passed from <seealso cref="HandleGestureMessage"/>.
        /// </param>
        void GetDistanceFromGestureInfo(GestureInfo gi)
        {
            // The low 16 bits of the argument become the horizontal distance, and the high 32 bits
            // become the vertical one. For example 0x0000000A_00000014 gives H = 0x14 = 20 and V =
            // 0x0A = 10.
            m_DistanceH = System.Convert.ToInt32(gi.arguments & 0xFFFF);
            // Bits 16 to 31 are not used by either distance.
            m_DistanceV = (int)(gi.arguments >> 32);
        }

        /// <summary>
        /// P/Invoke to GetGestureInfo
        /// </summary>
        /// <param name="gi">
        /// A <see cref="GestureInfo"/> that is passed from <seealso cref="HandleGestureMessage"/>.
        /// </param>
        /// <param name="lParam">
        /// Gesture information in <seealso cref="HandleGestureMessage"/>.
        /// </param>
        bool CallGetGestureInfo(ref GestureInfo gi, IntPtr lParam)
        {
            // Memory allocation to fit gi's size
            gi.structSize = Marshal.SizeOf(typeof(GestureInfo));

            // Allocation sent to GetGestureInfo
            IntPtr pgi = Marshal.AllocHGlobal(gi.structSize);

            // Allocation sent to GetGestureInfo
            Marshal.StructureToPtr(gi, pgi, false);
            try
            {
                // Only a return value of exactly 1 counts as success.
                return GetGestureInfo(lParam, pgi) == 1 ? true : false;
            }
                // PInvoke can be thrown if something wrong has happened within GetGestureInfo
            catch
            {
                return false;
            }
            finally
            {
                // Unmanaging
                Marshal.PtrToStructure(pgi, gi);
                Marshal.FreeHGlobal(pgi);
            }
        }

        /// <summary>
        /// Restores the original window procedure of this control.
        /// </summary>
        private bool restoreWindowProc()
        {
            GetWindowLong(0u);
            int result = SetWindowLong(Handle, GWL_WNDPROC, _originalMessageHandler);
            // SetWindowLong returns the previous value, which may itself be zero, so zero only
            // counts as failure when the last error is also set.
            if (result == 0 && Marshal.GetLastWin32Error() != 0)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Replaces the window procedure of this control with the gesture message handler
        /// and enables all gestures.
        /// </summary>
        private bool installGestureHandler()
        {
            try
            {
                _gestureMessageHandler = new WindowProcDelegate(HandleGestureMessage);
                // The current procedure is saved before it is replaced, so non-gesture messages
                // and the restore path can use it.
                _originalMessageHandler = GetWindowLong(Handle, GWL_WNDPROC);
                GetWindowLong(0u);
                int result = SetWindowLong(Handle, GWL_WNDPROC,
                    Marshal.GetFunctionPointerForDelegate(_gestureMessageHandler));
                if (result == 0 && Marshal.GetLastWin32Error() != 0)
                {
                    _multipletouchIsSupported = false;
                    return false;
                }
                // ulong.MaxValue sets every flag bit and asks for all gestures; the handler still
                // raises events only for begin, pan and end.
                _multipletouchIsSupported = EnableGestures(Handle, ulong.MaxValue, 0);
                if (!_multipletouchIsSupported)
                {
                    return false;
                }
            }
            catch
            {
                _multipletouchIsSupported = false;
                return false;
            }
            return true;
        }
        #endregion

        #region Others

        /// <summary>
        /// Returns true, if parent's background is to be used.
        /// </summary>
        protected virtual bool ParentBgNeeded
        {
            get
            {
                return parentBgNeeded;
            }
            set
            {
                if (ParentBgNeeded != value)
                {
                    parentBgNeeded = value;
                    if (parentBgNeeded)
                    {
                        // Switching to needing the parent background triggers a redraw straight
                        // away, because the cached buffers were drawn without it.
                        OnParentGraphicsChanged(this, EventArgs.Empty);
                    }
                }
            }
        }

        /// <summary>
        /// Gets the opacity of this control (the 100% value is 255).
        /// </summary>
        protected byte Opacity
        {
            get
            {
                // This maps percent to 0..255 and truncates, e.g. 50% gives 127.5, stored as 127.
                // Only 100% gives 255, and only 0% gives 0, which is what the opaque and invisible
                // checks in OnPaint rely on.
                return (byte)(OpacityPercent * 255.0 / 100.0);
            }
        }
        
        /// <summary>
        /// Gets the background opacity of this control (the 100% value is 255).
        /// </summary>
        protected byte BackgroundOpacity
        {
            get
            {
                return (byte)(BackgroundOpacityPercent * 255.0 / 100.0);
            }
        }
        
        /// <summary>
        /// Gets whether this control is just in design mode or not.
        /// </summary>
        protected virtual bool IsDesignMode
        {
            get
            {
                // Any platform other than Windows CE is treated as design time.
                return System.Environment.OSVersion.Platform != PlatformID.WinCE;
            }
        }
        #endregion

        #region protected overrides
        
        #region Dispose
        protected override void Dispose( bool disposing )
		{
			// The base control is disposed before the buffers are freed; the disposed flag keeps
			// the buffers from being freed twice.
			base.Dispose(disposing);
			if(!disposed)
			{
				if(disposing)
				{
					freeGfxBuffers();
					freeBitmapBuffers();
				}

				if( disposing )
				{
					if(components != null)
					{
						components.Dispose();
					}
				}
				disposed = true;
			}
		}
        #endregion

        #region OnPaintBackground
        /// <summary>
        /// Forbid the execution of this control's background method. This is not needed,
        /// because in the OnPaint method, the complete buffer is drawn.
        /// </summary>
		protected override void OnPaintBackground(PaintEventArgs e) {}
        #endregion

        #region RedrawForeground
        /// <summary>
        /// Signals the control that the buffered foreground graphics must be redrawn.
        /// The next time this control is drawn, the foreground buffer is dirty and thus, must be redrawn.
        /// </summary>
		protected virtual void RedrawForeground()
		{
			DirtyForeground=true;
			Invalidate();
		}
        #endregion
        /// <summary>
        /// Tries to Get the double buffer of this control using the given Graphics.
        /// Should give best performance.
        /// </summary>
		protected void GetBg(Graphics gfx)
		{
			if(this.Parent is IControlBitmap)
			{
				(this.Parent as IControlBitmap).GetMyBackground(gfx, Bounds);
			}
			else
			{
				// This requires a parent; it throws when Parent is null.
				gfx.Clear(this.Parent.BackColor);
			}
		}

        #region OnPaint
        /// <summary>
        /// Builds internal buffer bitmap structure or draws the buffers to the control bitmap
        /// (created new) depending on the control's cache status.
        /// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{

			if(m_BmpControlBitmap==null)
			{
                // Without a control buffer, a clean, fully opaque foreground already contains the
                // whole image and is drawn directly.
                if (!DirtyBackground
                    && !DirtyForeground
                    && Opacity == 255
                    && m_BmpForeground != null) // Forweground completed
                {
                    e.Graphics.DrawImage(m_BmpForeground, 0, 0);
                    destroyBuffersDependingOnCacheMode();
                    return;
                }
                else if (!DirtyBackground
                    && Opacity == 0
                    && m_BmpBackground != null)
                {
                    e.Graphics.DrawImage(m_BmpBackground, 0, 0);
                    destroyBuffersDependingOnCacheMode();
                    return;
                }

				// Redraw background if it is dirty
				if(DirtyBackground || m_BmpBackground==null)
				{
					// A fresh 24-bit control bitmap is made first, because redrawBackgroundBuffer
					// paints the parent and background into gfxControl.
					setControlBuffer();
					redrawBackgroundBuffer();
				}
                else // DirtyBackground is false and is there a buffer to draw background?
				{
					// no need to recreate background, must recreate control buffer
					setControlBuffer(m_BmpBackground);
				}
			}
			else // m_BmpControlBitmap available and realized in OnPaint, but
            {
                // something could be or may be not dirty

				// no need to recreate background, must recreate control buffer
				if(!DirtyBackground && !DirtyForeground)
				{
                    // Destination area is given by native bitmap 
                    // i.e. m_BmpControlBitmap.Width and Height
					e.Graphics.DrawImage(m_BmpControlBitmap, 0, 0);

                    destroyBuffersDependingOnCacheMode();
					return;
				}

				// redraw background
				if(DirtyBackground || m_BmpBackground==null)
				{
					redrawBackgroundBuffer();
				}
				else // something else (background foreground shadow, graying) or parent has changed
				{
					// The background is clean, so its cache is copied over the control buffer to
					// clear the old foreground before redrawing it.
					gfxControl.DrawImage(m_BmpBackground, 0, 0);
				}

			}
			
            // ...then draw the foreground
			if(DirtyForeground || m_BmpForeground==null)
			{
				redrawForegroundBuffer();
			}
			else if(Opacity!=0)
			{
				if(Opacity==255)
				{
					gfxControl.DrawImage(m_BmpForeground, 0, 0);
				}
				else
				{
					BmGraphics.DrawAlpha(gfxControl, m_BmpForeground, Opacity, 0, 0);
				}
			}

            // Show the control bitmap on screen
			e.Graphics.DrawImage(this.m_BmpControlBitmap, 0, 0);

			// Buffers whose caching is off are freed after every paint, so each paint recreates
			// them.
			destroyBuffersDependingOnCacheMode();

			base.OnPaint(e);
		}
		#endregion

        #region OnParentChanged
        protected override void OnParentChanged(System.EventArgs e)
		{
			// Unsubscribing from the old parent prevents it from still triggering redraws after
			// this control has moved.
			if(prevParent!=null && prevParent is IControlBitmap)
			{
				(prevParent as IControlBitmap).GraphicsChanged-=new GraphicsChangedEventHandler(OnParentGraphicsChanged);
			}
			if(this.Parent is IControlBitmap)
			{
				(this.Parent as IControlBitmap).GraphicsChanged+=new GraphicsChangedEventHandler(OnParentGraphicsChanged);
			}
			prevParent = Parent;
			// Called even with a null parent, and then RedrawBackground only invalidates.
			OnParentGraphicsChanged(this.Parent, EventArgs.Empty);
		}
		#endregion
		protected virtual void OnParentGraphicsChanged(object sender, EventArgs args)
		{
			// Parent changes only trigger a redraw when this control shows through to the parent.
			if(needsParentBg())
			{
				RedrawBackground();
			}
		}

        #region OnResize
        /// <summary>
		/// Signalizes the control after resizing to redraw the double buffer area.
		/// </summary>
		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);

			bool draw = false;

			// All buffers are sized to the old control size, so a size change frees them and the
			// next paint recreates them at the new size.
			if(m_OldSize != Size)
			{
				freeGfxBuffers();
				freeBitmapBuffers();
                draw = true;
			}

			// A move alone keeps the buffers, but the background is redrawn because the parent
			// area behind the control has changed.
			if(m_OldLocation != Location)
			{
                draw = true;
			}

			if(draw)
				RedrawBackground();
            
			m_OldSize = Size;
			m_OldLocation = Location;
		}
        #endregion
        #endregion

        #region Private methods

        #region Cache handling
        /// <summary>
        /// This replaces the control buffer with a copy of the given bitmap, so later drawing does
        /// not change the source.
        /// </summary>
        private void setControlBuffer(Bitmap bitmap)
        {
            freeWholeBuffer();
            // If Designer does call painting, it will crash if it accesses bitmap in use
            if (!IsDesignMode)
            {
                // On the device the copy goes through BitBlt into a 24-bit bitmap; the designer
                // uses the Bitmap copy constructor instead.
                m_BmpControlBitmap = cloneBitmapTo24Bit(bitmap);
            }
            else
            {
                // but perfomance is poor in designer (but just inthe Designer)
                m_BmpControlBitmap = new Bitmap(bitmap);
            }
            gfxControl = Graphics.FromImage(m_BmpControlBitmap);
        }

        /// <summary>
        /// Creates a control buffer which is used to store the whole control with all containig childs.
        /// This buffer is used between recreation of control's invalidation.
        /// </summary>
        private void setControlBuffer()
        {
            freeWholeBuffer();
            m_BmpControlBitmap = new Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
            gfxControl = Graphics.FromImage(m_BmpControlBitmap);
        }

        /// <summary>
        /// Creates a background buffer which is used to draw the background of this control.
        /// </summary>
		private void setBackgroundBuffer()
		{
			freeBackgroundBuffer();
			m_BmpBackground = new Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
			gfxBackground = Graphics.FromImage(m_BmpBackground);
		}

        /// <summary>
        /// Copies input bitmap into a background buffer which is used to draw the background of this control.
        /// </summary>
		private void setBackgroundBuffer(Bitmap bitmap)
		{
			freeBackgroundBuffer();
			// A null source leaves the background buffer freed instead of throwing.
			if(bitmap!=null)
			{
				if(!IsDesignMode)
				{
					m_BmpBackground = cloneBitmapTo24Bit(bitmap);
				}
				else
				{
					m_BmpBackground = new Bitmap(bitmap);
				}
				gfxBackground = Graphics.FromImage(m_BmpBackground);
			}
		}

        /// <summary>
        /// Creates a foreground buffer which is used to store this control's child controls
        /// and is used in the whole control drawn process.
        /// </summary>
		private void setForegroundBuffer()
		{
			freeForegroundBuffer();
			m_BmpForeground = new Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb);
			gfxForeground = Graphics.FromImage(m_BmpForeground);
		}

        /// <summary>
        /// Copies input bitmap into a foreground buffer which is used to store this control's child controls
        /// and is used in the whole control drawn process.
        /// </summary>
		private void setForegroundBuffer(Bitmap bitmap)
		{
			freeForegroundBuffer();
			// Unlike the background overload, this one has no null check, so the bitmap must not
			// be null.
			if(!IsDesignMode)
			{
				m_BmpForeground = cloneBitmapTo24Bit(bitmap);
			}
			else
			{
				m_BmpForeground = new Bitmap(bitmap);
			}
			gfxForeground = Graphics.FromImage(m_BmpForeground);
		}

        /// <summary>
        /// Returns true, if parent's background is to be used
        /// </summary>
		private bool needsParentBg()
		{
			if(ParentBgNeeded)
				return true;
			// When either layer is fully opaque, the parent is needed only if BackColor is
			// transparent; otherwise a partly transparent layer always needs it.
			if(BackgroundOpacity>=255 || Opacity>=255)
			{
				return Color.Transparent.Equals(this.BackColor);
			}
			return true;
		}

        /// <summary>
        /// Destroys foreground, background and control buffer depended on the cache behaviors.
        /// </summary>
		private void destroyBuffersDependingOnCacheMode()
		{
			if(!CacheBackground) freeBackgroundBuffer();
			if(!CacheForeground) freeForegroundBuffer();
			if(!CacheControlBuffer) freeWholeBuffer();
		}

        #region Buffering of bitmaps

        /// <summary>
        /// Rebuffers foreground layer depetds on it's opacity
        /// </summary>
		private void redrawForegroundBuffer()
		{
            if (Opacity != 0)
            {
                // When fully opaque and not cached, the foreground is drawn straight into the
                // control buffer and no foreground bitmap is kept.
                if (Opacity == 255 && !CacheForeground && gfxControl != null)
                {
                    Draw(gfxControl);
                }
                else
                {
                    // Prepare foreground buffer
                    if (m_BmpForeground == null) 
                    { 
                        // A new foreground buffer starts as a copy of the control buffer, so the
                        // parent and background stay under any part of the foreground that is not
                        // painted.
                        if (needsParentBg() && m_BmpControlBitmap != null)
                        {
                            setForegroundBuffer(m_BmpControlBitmap); 
                        }
                        else
                        {
                            setForegroundBuffer(); 
                        }
                    }
                    else
                    {
                        // A reused buffer is refreshed from the control buffer, so it does not
                        // show old foreground pixels under the new drawing.
                        if (needsParentBg() && gfxForeground != null && m_BmpControlBitmap != null)
                        {
                            gfxForeground.DrawImage(m_BmpControlBitmap, 0, 0);
                        }
                    }

                    // Draw into foreground buffer
                    if(gfxForeground != null) Draw(gfxForeground);

                    if (Opacity == 255 && gfxControl != null && m_BmpForeground != null)
                    {
                        gfxControl.DrawImage(m_BmpForeground, 0, 0);
                    }
                    else if (gfxControl != null && m_BmpForeground != null)
                    {
                        // Draws a semi or completely transparent buffer
                        BmGraphics.DrawAlpha(gfxControl, m_BmpForeground, Opacity, 0, 0);
                    }
                }
            }
            else
            {
                // At zero opacity the foreground buffer is freed, but it is still marked clean and
                // GraphicsChanged is still raised.
                freeForegroundBuffer();
            }
            DirtyForeground=false;

            // Raised after every foreground redraw, so child controls that use this control's
            // graphics as their parent background update as well.
            OnGraphicsChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Rebuffers background layer depended on it's opacity
        /// </summary>
		private void redrawBackgroundBuffer()
		{
			// The parent background goes into the control buffer first, so a partly transparent
			// background blends over it.
			if(needsParentBg() && gfxControl!=null)
			{
				GetBg(gfxControl);
			}
            if (BackgroundOpacity != 0)
            {
                if (BackgroundOpacity == 255 && !CacheBackground && gfxControl != null)
                {
                    DrawBackGround(gfxControl);
                }
                else
                {
                    // Prepare background buffer
                    if (m_BmpBackground == null)
                    {
                        if (needsParentBg() && m_BmpControlBitmap != null)
                        {
                            setBackgroundBuffer(m_BmpControlBitmap);
                        }
                        else
                        {
                            setBackgroundBuffer();
                        }
                    }
                    else
                    {
                        if (needsParentBg() && gfxBackground != null && m_BmpControlBitmap != null)
                        {
                            gfxBackground.DrawImage(m_BmpControlBitmap, 0, 0);
                        }
                    }

                    // Draw into background buffer
                    if (gfxBackground != null) DrawBackGround(gfxBackground);

                    if (BackgroundOpacity == 255 && gfxControl != null && m_BmpBackground != null)
                    {
                        gfxControl.DrawImage(m_BmpBackground, 0, 0);
                    }
                    else if (gfxControl != null && m_BmpBackground != null)
                    {
                        // Draws a semi or completely transparent buffer
                        BmGraphics.DrawAlpha(gfxControl, m_BmpBackground, BackgroundOpacity, 0, 0);
                        // After blending, the cached background is overwritten with the blended
                        // control buffer, so a later paint that copies it does not need to blend
                        // again.
                        if (CacheBackground && gfxBackground != null && m_BmpControlBitmap != null)
                        {
                            gfxBackground.DrawImage(m_BmpControlBitmap, 0, 0);
                        }
                    }
                }
            }
            else
            {
                freeBackgroundBuffer();
            }
			// The background is marked clean even when no control buffer existed to draw into.
			DirtyBackground = false;
		}

        /// <summary>
        /// Creates a 24-bit-per-pixel bitmap containing the source bitmap image
        /// </summary>
        /// <param name="sourceBitmap">source bitamp to clone</param>
		private Bitmap cloneBitmapTo24Bit(Bitmap sourceBitmap)
		{
			Bitmap destBitmap = new Bitmap(
                sourceBitmap.Width,
                sourceBitmap.Height,
                System.Drawing.Imaging.PixelFormat.Format24bppRgb);
			using(Graphics s=Graphics.FromImage(sourceBitmap))
			{
				using(Graphics d=Graphics.FromImage(destBitmap))
				{
					IntPtr src, dest;
					// Both device contexts are held only during the BitBlt and are released in
					// reverse order; an exception during the copy would leave them unreleased.
					src = s.GetHdc();
					dest = d.GetHdc();
					BitBlt(
						dest,
						0, 0, sourceBitmap.Width, sourceBitmap.Height, 
						src,
						0, 0, 
						(int)CopyPixelOperation.SourceCopy);
					d.ReleaseHdc(dest);
					s.ReleaseHdc(src);
				}
			}
			return destBitmap;
		}
        #endregion
        #region Free memory (Buffer handling)

        #region Common buffer handling

        /// <summary>
        /// Releases contol's graphic buffers.
        /// </summary>
        private void freeGfxBuffers()
        {
            // Each Graphics object is disposed before the bitmap it draws on.
            freeGfxControlBuffer();
            freeGfxBackgroundBuffer();
            freeGfxForegroundBuffer();
        }

        /// <summary>
        /// Releases contol's bitmap buffers
        /// </summary>
        private void freeBitmapBuffers()
        {
            freeBitmapBackgroundBuffer();
            freeBitmapControlBuffer();
            freeBitmapForegroundBuffer();
        }

        /// <summary>
        /// Releases the control buffers
        /// </summary>
        private void freeWholeBuffer()
        {
            freeGfxControlBuffer();
            freeBitmapControlBuffer();
        }

        /// <summary>
        /// Releases the background buffers
        /// </summary>
        private void freeBackgroundBuffer()
        {
            freeGfxBackgroundBuffer();
            freeBitmapBackgroundBuffer();
        }

        /// <summary>
        /// Releases the foreground buffers
        /// </summary>
        private void freeForegroundBuffer()
        {
            freeGfxForegroundBuffer();
            freeBitmapForegroundBuffer();
        }
        #endregion
        #region Free graphical memory

        /// <summary>
        /// Releases control's graphic control buffer
        /// </summary>
        private void freeGfxControlBuffer()
        {
            if (gfxControl != null)
            {
                gfxControl.Dispose();
                gfxControl = null;
            }
        }

        /// <summary>
        /// Releases control's graphic background buffer
        /// </summary>
        private void freeGfxBackgroundBuffer()
        {
            if (gfxBackground != null)
            {
                gfxBackground.Dispose();
                gfxBackground = null;
            }
        }

        /// <summary>
        /// Releases control's graphic foreground buffer
        /// </summary>
        private void freeGfxForegroundBuffer()
        {
            if (gfxForeground != null)
            {
                gfxForeground.Dispose();
                gfxForeground = null;
            }
        }
        #endregion
        #region Free bitmap memory

        /// <summary>
        /// Releases control's bitmap control buffer.
        /// </summary>
        private void freeBitmapControlBuffer()
        {
            if (m_BmpControlBitmap != null)
            {
                m_BmpControlBitmap.Dispose();
                m_BmpControlBitmap = null;
            }
        }

        /// <summary>
        /// Releases control's bitmap background buffer.
        /// </summary>
        private void freeBitmapBackgroundBuffer()
        {
            if (m_BmpBackground != null)
            {
                m_BmpBackground.Dispose();
                m_BmpBackground = null;
            }
        }

        /// <summary>
        /// Releases control's bitmap foreground buffer.
        /// </summary>
        private void freeBitmapForegroundBuffer()
        {
            if (m_BmpForeground != null)
            {
                m_BmpForeground.Dispose();
                m_BmpForeground = null;
            }
        }
        #endregion
        #endregion
        #endregion
        #endregion

        #region Gesture structures

        // Information about a gesture, filled by GetGestureInfo
        [StructLayout(LayoutKind.Sequential)]
        private sealed class GestureInfo
        {
            /// <summary>
            /// The field order and types follow the native structure layout, because StructureToPtr
            /// and PtrToStructure copy the fields in order.
            /// </summary>
            public int structSize;
            public uint flags;
            public uint gestureType;
            public IntPtr extraHandle;
            public GesturePoint position;
            public uint instanceId;
            public uint sequenceId;
            /// <summary>
            /// This 64-bit field carries both distances that GetDistanceFromGestureInfo unpacks.
            /// </summary>
            public ulong arguments;
            public uint reserved;
        }

        // Location of a gesture in screen coordinates
        private struct GesturePoint
        {
            /// <summary>
            /// Sixteen-bit coordinates, one for each axis.
            /// </summary>
            public short x;
            public short y;
        }

        #endregion
    }
}
