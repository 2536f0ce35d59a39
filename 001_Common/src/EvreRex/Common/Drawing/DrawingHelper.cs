using System;
using System.Drawing;
using EvreRex.Common.Environment;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.Drawing
{
  public class DrawingHelper : IDisposable
  {

	  /// <summary>
	  /// Static, so it is shared by every instance; each constructor call re-reads the setting and
	  /// overwrites it for all existing instances as well.
	  /// </summary>
	  static private bool mbDisableGdiplus;

	  private System.IntPtr gdiplusToken = IntPtr.Zero;
	  private GdiplusStartupOutput gdiplusToken2;
    private SmoothingMode mSmoothingMode;
    private bool disposed = false;

    /// <summary>
    /// When the setting disables GDI+, startup is skipped and the token stays IntPtr.Zero, so
    /// Dispose has nothing to shut down.
    /// </summary>
    public DrawingHelper()
		{
			mbDisableGdiplus = WinCESettings.DisableGdiPlus;
			if (mbDisableGdiplus) return;
			initialize();
		}

		private void initialize()
		{
      // GDI+ is started at most once per instance; a nonzero token means startup already ran, and
      // the token is kept so Dispose or DeInitialize can shut it down.
      if (this.gdiplusToken == IntPtr.Zero)
      {
        // Initialize GDI+.
			  GdiplusStartupInput gdiplusStartupInput = new GdiplusStartupInput();
        GdiplusLoader.StartupGdiplus(out gdiplusToken, gdiplusStartupInput, out gdiplusToken2);
      }
		}

		[Obsolete("Please use Dispose method")]
		public void DeInitialize()
		{
			if (mbDisableGdiplus) return;
			// The token is zeroed after shutdown so a later Dispose sees IntPtr.Zero and does not
			// shut GDI+ down a second time. This method does not mark the instance disposed.
			if (gdiplusToken != IntPtr.Zero)
			{
				GdiplusLoader.ShutdownGdiplus(gdiplusToken);
				gdiplusToken = IntPtr.Zero;
			}
		}

    public void DrawCircle(Graphics gr, Color aColor, Rectangle aRect, float lineWidth)
    {
      // Every public drawing call repeats this check. The managed fallback is used when GDI+ is
      // disabled by setting or when the loader reports it as not present.
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        circDraw(gr, aColor, aRect, lineWidth);
        return;
      }
			
      circDrawIGdi(gr, aColor, aRect, lineWidth);
    }

    public void DrawEllipse(Graphics gr, Color aColor, Rectangle aRect, float lineWidth)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        Pen mPen = new Pen(aColor, lineWidth);
        try
        {
          gr.DrawEllipse(mPen, aRect);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      else
      {
        ellipseDrawIGdi(gr, aColor, aRect, lineWidth);
      }

    }

    public void DrawLine(Graphics gr, Color aColor, float x1, float y1, float x2, float y2, float lineWidth)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        Pen mPen = new Pen(aColor, lineWidth);
        try
        {
          // The casts truncate toward zero, so 10.7 draws at 10, matching the native path.
          gr.DrawLine(mPen, (int)x1, (int)y1, (int)x2, (int)y2);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      else
      {
        drawLineIGdi(gr, aColor, x1, y1, x2, y2, lineWidth);
      }
    }

    /// <summary>
    /// The points are drawn as an open chain of connected segments; the last point is not joined
    /// back to the first.
    /// </summary>
    public void DrawLines(Graphics gr, Point[] aPoints, Color aColor, float aPenWidth)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        CESpLines_Managed(gr, aPoints, aColor, aPenWidth);
        return;
      }
			
      CESpLines_Native(gr, aPoints, aColor, aPenWidth);
    }

		/// <summary>
		/// Used to draw polygon using native GDI plus method.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aColor">The color object to fill</param>
		/// <param name="aPenWidth">The border width.</param>
		/// <param name="aPoints">The points array</param>
    public void DrawPolygon(Graphics gr, Color aColor, float aPenWidth, Point[] aPoints)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        Pen mPen = new Pen(aColor, aPenWidth);
        try
        {
          gr.DrawPolygon(mPen, aPoints);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      else
      {
        // While the HDC is held, only the GraphicsPlus wrapper draws. It is disposed by the using
        // block before ReleaseHdc hands the DC back to the managed Graphics.
        System.IntPtr destDC = gr.GetHdc();
        using (GraphicsPlus grp = GraphicsPlus.FromHDC(destDC))
        {
          //Convert Point to GpPoint.
          var aTmpPts = new GpPointF[aPoints.Length];

          // The integer points are copied into float points for the native call; the coordinates
          // are unchanged.
          for (int ii = 0; ii < aPoints.Length; ii++)
          {                
            aTmpPts[ii] = new GpPointF(aPoints[ii].X, aPoints[ii].Y);
          }


					//Set the SmoothingMode only if the device is PPC(WinCE OS).
					if (System.Environment.OSVersion.Platform == PlatformID.WinCE)
          {
						grp.SetSmoothingMode(mSmoothingMode);
          }

					PenPlus pen = new PenPlus(aColor, aPenWidth);
          try
          {
            grp.DrawPolygon(pen, aTmpPts);
          }
          finally
          {
            pen.Dispose();
          }

        }
        gr.ReleaseHdc(destDC);
      }
    }

		/// <summary>
		/// Used to draw rounded rectangle using custom code OR native GDI plus method based 
		/// on iGDI availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aRect">The rectangle to fill</param>
		/// <param name="aRadius">The rounded radius</param>
		/// <param name="aBorderColor">The border color to set.</param>
		/// <param name="aPenWidth">The border width.</param>
    public void DrawRoundedRect(Graphics gr, Rectangle aRect, float aRadius, Color aBorderColor, float aPenWidth)
    {

      // The managed path draws the border through RoundedShapes and truncates the radius to int;
      // the native path keeps the float radius.
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrDrawDot(gr, aRect, aRadius, aBorderColor, aPenWidth);
        return;
      }
			
      rrDrawDotIGdi(gr, aRect, aRadius, aBorderColor, aPenWidth);
    }

		/// <summary>
		/// Used to fill the circle/polygon object using WinCE OS compatible code or 
		/// Native GDI plus method based on iGDI availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aRect">The rectangle bound to use in the circle</param>
		/// <param name="aGradientTemplate">The gradient color</param>
		/// <param name="aBorderColor">The border color to set</param>
		/// <param name="aFillDirection">The fill direction</param>
    public void FillCircle(Graphics gr, Rectangle aRect, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      // The managed path delegates the whole gradient and border to RoundedShapes. The native path
      // draws the circle as a fully rounded square.
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        RoundedShapes.FillCircularGradient(gr, aRect, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      CircFillIGdi(gr, aRect, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }
		/// <summary>
		/// Used to fill the ellipse object with single color using compact frame 
		/// work supported WinCE OS Pen objct or native GDI plus method based on iGDI 
		/// availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aColor">The single color to set</param>
		/// <param name="aRect">The rectangle bound to use in the ellipse</param>
    public void FillEllipse(Graphics gr, Color aColor, Rectangle aRect)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        SolidBrush aBrush = new SolidBrush(aColor);
        try
        {
          gr.FillEllipse(aBrush, aRect);
        }
        finally
        {
          aBrush.Dispose();
        }
      }
      else
      {
        ellipseFillIGdi(gr, aColor, aRect);
      }
    }

		/// <summary>
		/// Used to fill the ellipse object with gradient color using WinCE OS compatible 
		/// code
		/// </summary>
		/// <param name="aBmpSrc">The image object to use</param>
		/// <param name="aRecDest">The rectangle bound to use in the ellipse</param>
		/// <param name="aColorCenter">The center of the gradient color</param>
		/// <param name="aColorSurround">The surround of the gradient color</param>
    public void FillGradientEllipse(Bitmap aBmpSrc, Rectangle aRecDest, Color aColorCenter, Color aColorSurround)
    {
      // Draws into the given bitmap rather than onto a Graphics; aRecDest locates the ellipse
      // within it.
      VignetteRenderer.DrawVignetteRegion(aBmpSrc, aRecDest, aColorCenter, aColorSurround);
    }
		/// <summary>
		/// Used to fill gradient ellipse in DESIGN mode.
		/// </summary>
		/// <param name="graphics">The Graphics object</param>
		/// <param name="rect">The rectangle bound to use in the ellipse</param>
		/// <param name="aColorCenter">The center of the gradient color</param>
		/// <param name="aColorSurrounding">The surround of the gradient color</param>
    public void FillGradientEllipseDesignMode(Graphics graphics, Rectangle rect, Color aColorCenter, Color aColorSurrounding)
    {
      IntPtr hdc = graphics.GetHdc();
      GraphicsPlus gr = new GraphicsPlus(hdc);

      try
      {
        // The path-gradient brush paints only inside its ellipse path. So filling the bounding
        // rectangle leaves the corners outside the ellipse untouched.
        GraphicsPath path = new GraphicsPath(FillMode.FillModeAlternate);
        try
        {
          GpRect rectangle = new GpRect(rect.X, rect.Y, rect.Width, rect.Height);
          path.AddEllipse(rectangle);

          PathGradientBrushPlus pgb = new PathGradientBrushPlus(path);
          try
          {
            pgb.SetCenterColor(aColorCenter);
            // The count is passed by reference because GDI+ writes back how many surround colors
            // it accepted.
            int surroundColorCount = 2;
            // The first surround color is the centre color. The listed order is the order GDI+
            // assigns them to points along the path.
            Color[] surroundColors = new Color[] { aColorCenter, aColorSurrounding };
            pgb.SetSurroundColors(surroundColors, ref surroundColorCount);
            gr.FillRectangle(pgb, rectangle);
          }
          finally
          {
            pgb.Dispose();
          }
        }
        finally
        {
          path.Dispose();
        }
      }
      finally
      {
        // GraphicsPlus is disposed before the HDC is released, since it draws through that handle.
        gr.Dispose();
      }
		   
      // The managed Graphics must not be used between GetHdc and ReleaseHdc; all drawing in
      // between goes through GraphicsPlus.
      graphics.ReleaseHdc(hdc);
   
    }
		/// <summary>
		/// Used to fill the ellipse object with gradient color.
		/// </summary>
		/// <param name="aGraphics">The graphics object</param>
		/// <param name="aRecDest">The rectangle bound to use in the ellipse</param>
		/// <param name="aColorCenter">The center of the gradient color</param>
		/// <param name="aColorSurround">The surround of the gradient color</param>
		public void FillGradientEllipse(Graphics aGraphics, Rectangle aRecDest, Color aColorCenter, Color aColorSurround)
		{
      // This overload works on a Graphics; the Bitmap overload above draws into an image.
      VignetteRenderer.CaptureVignette(aGraphics, aRecDest, aColorCenter, aColorSurround);
		}

		/// <summary>
		/// Used to fill polygon object using managed GDI plus method.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aColor">The solid color to use</param>
		/// <param name="aPoints">The point array to be used in creating polygon.</param>
    public void FillPolygon(Graphics gr, Color aColor, Point[] aPoints)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        SolidBrush aBrush = new SolidBrush(aColor);
        try
        {
          gr.FillPolygon(aBrush, aPoints);
        }
        finally
        {
          aBrush.Dispose();
        }
      }
      else
      {
        // The HDC is taken from the managed Graphics and handed back only after the GraphicsPlus
        // using block ends.
        IntPtr destDC = gr.GetHdc();

        using (GraphicsPlus grp = GraphicsPlus.FromHDC(destDC))
        {
          //Convert Point to GpPoint.
          GpPointF[] aTmpPts = new GpPointF[aPoints.Length];
          for (int ii = 0; ii < aPoints.Length; ii++)
          {
            aTmpPts[ii] = new GpPointF(aPoints[ii].X, aPoints[ii].Y);
          }

          // Unlike DrawPolygon, this applies the stored smoothing mode on every platform.
          grp.SetSmoothingMode(mSmoothingMode);
          SolidBrushPlus brush = new SolidBrushPlus(aColor);
          try
          {
            grp.FillPolygon(brush, aTmpPts);
          }
          finally
          {
            brush.Dispose();
          }
        }
        gr.ReleaseHdc(destDC);
      }
    }

		/// <summary>
		/// Used to fill rounded rectangle - upper position using WinCE OS compatible 
		/// code OR native GDI plus method based on iGDI availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aRect">The rectangle to fill</param>
		/// <param name="aRadius">The rounded radius</param>
		/// <param name="aGradientTemplate">The gradient color</param>
		/// <param name="aBorderColor">The border color to set.</param>
		/// <param name="aPenWidth">The border width.</param>
		/// <param name="aFillDirection">The fill direction</param>
    public void FillRoundedRectangleUpper(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrFillUpperTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      rrFillUpperIGdiTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

		/// <summary>
		/// Used to fill rounded rectangle - lower position using WinCE OS compatible 
		/// code OR native GDI plus method based on iGDI availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aRect">The rectangle to fill</param>
		/// <param name="aRadius">The rounded radius</param>
		/// <param name="aGradientTemplate">The gradient color</param>
		/// <param name="aBorderColor">The border color to set.</param>
		/// <param name="aPenWidth">The border width.</param>
		/// <param name="aFillDirection">The fill direction</param>
    public void FillRoundedRectangleLower(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrFillLowerTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      rrFillLowerIGdiTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

		/// <summary>
		/// Used to fill rounded rectangle - left position using WinCE OS compatible 
		/// code OR native GDI plus method based on iGDI availability.
		/// </summary>
		/// <param name="gr">The graphics object</param>
		/// <param name="aRect">The rectangle to fill</param>
		/// <param name="aRadius">The rounded radius</param>
		/// <param name="aGradientTemplate">The gradient color</param>
		/// <param name="aBorderColor">The border color to set.</param>
		/// <param name="aPenWidth">The border width.</param>
		/// <param name="aFillDirection">The fill direction</param>
    public void FillRoundedRectangleLeft(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrLeftFillTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      rrLeftFillIGdiTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    /// <summary>
    /// Used to fill rounded rectangle - left position using WinCE OS compatible 
    /// code OR native GDI plus method based on iGDI availability.
    /// </summary>
    /// <param name="gr">The graphics object</param>
    /// <param name="aRect">The rectangle to fill</param>
    /// <param name="aRadius">The rounded radius</param>
    /// <param name="aGradientTemplate">The gradient color</param>
    /// <param name="aBorderColor">The border color to set.</param>
    [Obsolete("Please use FillRoundedRectangleLeft")]
    public void FillRoundedRectLeftTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor)
    {
      // This forwards with a pen width of 1 and a top-to-bottom gradient, the values this older
      // signature implied.
      this.FillRoundedRectangleLeft(gr, aRect, aRadius, aGradientTemplate, aBorderColor, 1, GradientFillDirection.TopToBottom);
    }

    /// <summary>
    /// Used to fill rounded rectangle - right position using WinCE OS compatible 
    /// code OR native GDI plus method based on iGDI availability.
    /// </summary>
    /// <param name="gr">The graphics object</param>
    /// <param name="aRect">The rectangle to fill</param>
    /// <param name="aRadius">The rounded radius</param>
    /// <param name="aGradientTemplate">The gradient color</param>
    /// <param name="aBorderColor">The border color to set.</param>
    /// <param name="aPenWidth">The border width.</param>
    /// <param name="aFillDirection">The fill direction</param>
    public void FillRoundedRectangleRight(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrRightFillTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      rrRightFillIGdiTB(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    /// <summary>
    /// Used to fill rounded rectangle - right position using WinCE OS compatible 
    /// code OR native GDI plus method based on iGDI availability. This method will fill the 
    /// whole RoundedRectangle with the given color.
    /// </summary>
    /// <param name="gr">The graphics object</param>
    /// <param name="aRect">The rectangle to fill</param>
    /// <param name="aRadius">The rounded radius</param>
    /// <param name="aGradientTemplate">The gradient color</param>
    /// <param name="aBorderColor">The border color to set.</param>
    [Obsolete("Please use FillRoundedRectangleRight")]
    public void FillRoundedRectRightTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor)
    {
      // This forwards with a pen width of 1 and a top-to-bottom gradient.
      FillRoundedRectangleRight(gr, aRect, aRadius, aGradientTemplate,aBorderColor,1,GradientFillDirection.TopToBottom);
    }

    public void FillRoundedRect(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      if (mbDisableGdiplus || GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent)
      {
        rrFill(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
        return;
      }
			
      rrFillIGdi(gr, aRect, aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

		/// <summary>
		/// Sets the Smoothing Mode to apply to following rendering operations.
		/// </summary>
		/// <param name="aSmoothingMode">A SmoothingMode containing the new mode.</param>
    public void SetSmoothingMode(SmoothingMode aSmoothingMode)
    {

      // The mode is stored only when the GDI+ feature is present; otherwise the call is ignored
      // and the field keeps its default. Only the native paths read it.
      if (GdiplusLoader.GetFeatureCheck() != FeatureCheck.NotPresent)
      {
			  mSmoothingMode = aSmoothingMode;
      }
      	
    }

    /// <summary>
    /// Builds the gradient stops: Color1 at 0 and Color4 at 100 are always added, and Color2 at 49
    /// and Color3 at 50 only when they differ from Color.Empty. With only Color1 and Color4 set,
    /// the result is one blend from 0 to 100. With all four set, Color1 blends to Color2 over 0–49,
    /// jumps to Color3 at 50, then blends to Color4 by 100.
    /// </summary>
    private GradientTemplate getGradientTemplate(InkColor aColorTemplate,GradientFillDirection aFillDirection)
    {
      GradientTemplate aGradientTemplate = new GradientTemplate();
      aGradientTemplate.FillDirection = aFillDirection;
      aGradientTemplate.Add(new InkPosition(0, aColorTemplate.Color1));
      Color cTmp;
      cTmp = aColorTemplate.Color2;
      if (!cTmp.Equals(Color.Empty))
      {
        aGradientTemplate.Add(new InkPosition(49, aColorTemplate.Color2));
      }
      cTmp = aColorTemplate.Color3;
      if (!aColorTemplate.Color3.Equals(Color.Empty))
      {
        aGradientTemplate.Add(new InkPosition(50, aColorTemplate.Color3));
      }
      aGradientTemplate.Add(new InkPosition(100, aColorTemplate.Color4));
      return aGradientTemplate;
    }

    private void drawLineIGdi(Graphics gr, Color aColor, float x1, float y1, float x2, float y2,float lineWidth)
    {
      // The HDC is released only after the GraphicsPlus using block has disposed the wrapper.
      IntPtr destDC = gr.GetHdc();
      using (GraphicsPlus grp = GraphicsPlus.FromHDC(destDC))
      {
        grp.SetSmoothingMode(mSmoothingMode);
        PenPlus mPen = new PenPlus(aColor,lineWidth);
        try
        {
          // Float coordinates are truncated toward zero, so 10.7 becomes 10, the same as the
          // managed path in DrawLine.
          grp.DrawLine(mPen, new GpPoint((int)x1, (int)y1), new GpPoint((int)x2, (int)y2));
        }
        finally
        {
          mPen.Dispose();
        }
      }
      gr.ReleaseHdc(destDC);
    }

    private void CESpLines_Managed(Graphics grx, Point[] aPoints, Color aColor, float aPenWidth)
    {
      Pen mPen = new Pen(aColor,aPenWidth);
      try
      {
        grx.DrawLines(mPen, aPoints);
      }
      finally
      {
        mPen.Dispose();
      }
    }

    /// <summary>
    /// The points are converted before GetHdc so nothing but native drawing happens while the DC is
    /// held.
    /// </summary>
    private void CESpLines_Native(Graphics grx, Point[] aPoints, Color aColor, float aPenWidth)
    {
      // Convert Point to GpPointF.
      GpPointF[] aTmpPts = new GpPointF[aPoints.Length];
      for (int ii = 0; ii < aPoints.Length; ii++)
      {
        aTmpPts[ii].X =  aPoints[ii].X; 
        aTmpPts[ii].Y = aPoints[ii].Y; 
      }

      IntPtr destDC = grx.GetHdc();
      using (GraphicsPlus gr = GraphicsPlus.FromHDC(destDC))
      {
        PenPlus mPen = new PenPlus(aColor, aPenWidth);
        try
        {
          gr.DrawLines(mPen, aTmpPts);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      grx.ReleaseHdc(destDC);
    }
    

    // Called to fill a Rounded Rectangle rounded on the left using managed code
    private void rrLeftFillTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      Rectangle srcRect = new Rectangle(aRect.X, aRect.Y, aRect.Width, aRect.Height);
      // The radius is truncated to int for the managed renderer; 6.9 becomes 6.
      RoundedShapes.FillRoundedGradientCore(gr, srcRect, (int)aRadius, RoundedShapes.CornerFlags.Left, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    // Called to fill a Rounded Rectangle rounded on the left using GdiPlus
    private void rrLeftFillIGdiTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      // This keeps the original rectangle for the border, while the fill uses the integer fields
      // of aRect.
      RectangleF srcRectF = aRect;
      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);
        GradientTemplate aColorTemplate_gp = getGradientTemplate(aGradientTemplate, aFillDirection);

        float flRadius = aRadius;
        // The radius is capped at half the width. Because aRect.Width / 2 is integer division, a
        // width of 25 caps a radius of 20 at 12.
        if (aRadius > aRect.Width / 2)
        {
          flRadius = aRect.Width / 2;
        }
        grp.GradientFillRoundRectangle(aColorTemplate_gp, aRect.X, aRect.Y, aRect.Width, aRect.Height, RectCorners.Left, flRadius);
      
        // The border is skipped only for exactly Color.Transparent; any other color, including
        // other fully transparent values, still draws a pen.
        if (!Color.Transparent.Equals(aBorderColor))
        {
				  PenPlus mPen = new PenPlus(aBorderColor, aPenWidth);
          try
          {
            grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, RectCorners.Left, flRadius);
          }
          finally
          {
            mPen.Dispose();
          }
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
      
    }

    // Called to fill a Rounded Rectangle rounded on the right using managed code
    private void rrRightFillTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      Rectangle srcRect = new Rectangle(aRect.X, aRect.Y, aRect.Width, aRect.Height);
      // The radius is truncated to int for the managed renderer; 6.9 becomes 6.
      RoundedShapes.FillRoundedGradientCore(gr, srcRect, (int)aRadius, RoundedShapes.CornerFlags.Right, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    private void rrRightFillIGdiTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      RectangleF srcRectF = aRect;
      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);            
        GradientTemplate aColorTemplate_gp = getGradientTemplate(aGradientTemplate,aFillDirection);
        float flRadius = aRadius;
        // The radius is capped at half the width. With integer division, a width of 25 caps a
        // radius of 20 at 12.
        if (aRadius > aRect.Width / 2)
        {
          flRadius = aRect.Width / 2;
        }
        grp.GradientFillRoundRectangle(aColorTemplate_gp, aRect.X, aRect.Y, aRect.Width, aRect.Height, RectCorners.Right, flRadius);

        if (!Color.Transparent.Equals(aBorderColor))
        {
          PenPlus mPen = new PenPlus(aBorderColor, aPenWidth);
          try
          {
            grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, RectCorners.Right, flRadius);
          }
          finally
          {
            mPen.Dispose();
          }
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
      return;
    }

    private void rrFillLowerTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      Rectangle srcRect = new Rectangle(aRect.X, aRect.Y, aRect.Width, aRect.Height);
      RoundedShapes.FillRoundedGradientCore(gr, srcRect, (int)aRadius, RoundedShapes.CornerFlags.Lower, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
      
    }

    private void rrFillLowerIGdiTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      RectangleF srcRectF = aRect;
      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);
        GradientTemplate aColorTemplate_gp = getGradientTemplate(aGradientTemplate, aFillDirection);
       
        grp.GradientFillRoundRectangle(aColorTemplate_gp, aRect.X, aRect.Y, aRect.Width, aRect.Height, RectCorners.Lower, aRadius);

        if (!Color.Transparent.Equals(aBorderColor))
        {
          PenPlus mPen = new PenPlus(aBorderColor, aPenWidth);
          try
          {
            grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, RectCorners.Lower, aRadius);
          }
          finally
          {
            mPen.Dispose();
          }
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
    }

    private void rrFillUpperTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      Rectangle srcRect = new Rectangle(aRect.X, aRect.Y, aRect.Width, aRect.Height);
      RoundedShapes.FillRoundedGradientCore(gr, srcRect, (int)aRadius, RoundedShapes.CornerFlags.Upper, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    // Called to fill a Rounded Rectangle rounded at the top using GdiPlus
    private void rrFillUpperIGdiTB(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      RectangleF srcRectF = aRect;
      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);
        GradientTemplate aColorTemplate_gp = getGradientTemplate(aGradientTemplate, aFillDirection);
        float flRadius = aRadius;
        // Here the cap uses the height, not the width. A height of 30 caps a radius of 20 at 15.
        if (aRadius > aRect.Height / 2)
        {
          flRadius = aRect.Height / 2;
        }
        grp.GradientFillRoundRectangle(aColorTemplate_gp, aRect.X, aRect.Y, aRect.Width, aRect.Height, RectCorners.Upper, flRadius);

        if (!Color.Transparent.Equals(aBorderColor))
        {
          PenPlus mPen = new PenPlus(aBorderColor, aPenWidth);
          try
          {
            grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, RectCorners.Upper, flRadius);
          }
          finally
          {
            mPen.Dispose();
          }
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
      return;
    }

    private void rrFill(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      // The radius is truncated to int here, while the native path in rrFillIGdi uses the float
      // value.
      RoundedShapes.FillRoundedGradientDirected(gr, aRect, (int)aRadius, aGradientTemplate, aBorderColor, aPenWidth, aFillDirection);
    }

    // Called to fill Rounded Rectangles using GdiPlus
    private void rrFillIGdi(Graphics gr, Rectangle aRect, float aRadius, InkColor aGradientTemplate, Color aBorderColor, float aPenWidth, GradientFillDirection aFillDirection)
    {
      RectangleF srcRectF = aRect;
      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);
        GradientTemplate aColorTemplate_gp = getGradientTemplate(aGradientTemplate, aFillDirection);
        // The fill and the border use the same float rectangle and radius, so the outline follows
        // the filled edge.
        grp.GradientFillRoundRectangle(aColorTemplate_gp, srcRectF, aRadius);
        if (!Color.Transparent.Equals(aBorderColor))
        {
          PenPlus mPen = new PenPlus(aBorderColor, aPenWidth);
          try
          {
            grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, aRadius);
          }
          finally
          {
            mPen.Dispose();
          }
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
      return;
    }

    private void rrDrawDotIGdi(Graphics gr, Rectangle aRect, float aRadius, Color aBorderColor, float aPenwidth)
    {
      RectangleF srcRectF = aRect;

      IntPtr destDC = gr.GetHdc();
      GraphicsPlus grp = new GraphicsPlus(destDC);
      try
      {
        grp.SetSmoothingMode(mSmoothingMode);
        PenPlus mPen = new PenPlus(aBorderColor, aPenwidth);
        try
        {
          // This draws the outline only, on all four corners, with the float radius left
          // unclamped.
          grp.DrawRoundRectangle(mPen, srcRectF.X, srcRectF.Y, srcRectF.Width, srcRectF.Height, aRadius);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      finally
      {
        grp.Dispose();
      }
      gr.ReleaseHdc(destDC);
      return;      
    }

    private void rrDrawDot(Graphics gr, Rectangle aRect, float aRadius, Color aBorderColor, float aPenWidth)
    {
      RoundedShapes.DrawRoundedBorder(gr, aRect, (int)aRadius, aBorderColor, aPenWidth);
    }
		
    /// <summary>
    /// Used to draw an ellipse using GdiPlus.
    /// </summary>
    private void ellipseDrawIGdi(Graphics grp, Color aColor, Rectangle aRect,float lineWidth)
    {
      IntPtr destDC = grp.GetHdc();
      using (GraphicsPlus gr = GraphicsPlus.FromHDC(destDC))
      {
        PenPlus mPen = new PenPlus(aColor,lineWidth);
        try
        {
          gr.DrawEllipse(mPen, aRect.X, aRect.Y, aRect.Width, aRect.Height);
        }
        finally
        {
          mPen.Dispose();
        }
      }
      grp.ReleaseHdc(destDC);
    }

    private void ellipseFillIGdi(Graphics gr, Color aColor, Rectangle aRect)
    {
      IntPtr destDC = gr.GetHdc();
      using (GraphicsPlus grp = GraphicsPlus.FromHDC(destDC))
      {
        SolidBrushPlus brush = new SolidBrushPlus(aColor);
        try
        {
          grp.FillEllipse(brush, aRect.X, aRect.Y, aRect.Width, aRect.Height);
        }
        finally
        {
          brush.Dispose();
        }
      }
      gr.ReleaseHdc(destDC);
    }

    private void circDrawIGdi(Graphics gr, Color aColor, Rectangle aRect, float lineWidth)
    {
      
      IntPtr destDC = gr.GetHdc();
      using (GraphicsPlus grp = GraphicsPlus.FromHDC(destDC))
      {
        // This always uses anti-aliasing, whatever was passed to SetSmoothingMode.
        grp.SetSmoothingMode(SmoothingMode.SmoothingModeAntiAlias);
        PenPlus mPen = new PenPlus(aColor,lineWidth);
        try
        {
          // The shorter side is the diameter, anchored at the rectangle's top-left corner. A 40x20
          // rectangle gives a 20-pixel circle at (X, Y), not one centred in the rectangle.
          if (aRect.Height <= aRect.Width)
          {
            grp.DrawCircle(mPen, aRect.X, aRect.Y, aRect.Height);
          }
          else
          {
            grp.DrawCircle(mPen, aRect.X, aRect.Y, aRect.Width);
          }
        }
        finally
        {
          mPen.Dispose();
        }
      }
      gr.ReleaseHdc(destDC);
    }

    private void circDraw(Graphics gr, Color aColor, Rectangle aRect, float lineWidth)
    {
      Rectangle srcRect = new Rectangle(aRect.X, aRect.Y, aRect.Width, aRect.Height);
      // This uses the same rule as the native path: the shorter side sets both dimensions, so a
      // 40x20 rectangle becomes 20x20 at the same X and Y.
      if (aRect.Height <= aRect.Width)
      {
        srcRect.Width = srcRect.Height;
      }
      else
      {
        srcRect.Height = srcRect.Width;
      }
      Pen mPen = new Pen(aColor, lineWidth);
      try
      {
        gr.DrawEllipse(mPen, srcRect);
      }
      finally
      {
        mPen.Dispose();
      }
    }

    /// <summary>
    /// A circle is drawn as a rounded square whose radius is half its side. A 30x31 rectangle gives
    /// a 30x30 square with radius 15. Integer division means an odd side such as 31 gives radius
    /// 15.
    /// </summary>
    private void CircFillIGdi(Graphics gr, Rectangle aRect, InkColor aGradientTemplate,Color aBorderColor, float aPenWidth,GradientFillDirection aFillDirection)
    {
      if (aRect.Height <= aRect.Width)
      {
        rrFillIGdi(gr, new Rectangle(aRect.X, aRect.Y, aRect.Height,aRect.Height), aRect.Height/2, aGradientTemplate, aBorderColor,aPenWidth,aFillDirection);
      }
      else
      {
        rrFillIGdi(gr, new Rectangle(aRect.X, aRect.Y, aRect.Width,aRect.Width), aRect.Width/2, aGradientTemplate, aBorderColor,aPenWidth,aFillDirection);
      }
    }

    /// <summary>
    /// Shutdown runs on both the Dispose and the finalizer path, because the token is a native
    /// resource either way. The disposed flag and the zeroed token together keep shutdown from
    /// running twice.
    /// </summary>
    protected virtual void Dispose(bool disposing)
    {
      if (!disposed)
      {
        if (!mbDisableGdiplus && gdiplusToken != IntPtr.Zero)
        {
          GdiplusLoader.ShutdownGdiplus(gdiplusToken);
          gdiplusToken = IntPtr.Zero;
        }
        disposed = true;
      }
    }

    public void Dispose()
    {
      Dispose(true);
      GC.SuppressFinalize(this);
    }

    /// <summary>
    /// The finalizer runs only when Dispose was never called, since Dispose suppresses
    /// finalization. It still shuts GDI+ down if this instance started it.
    /// </summary>
    ~DrawingHelper()
    {
      Dispose(false);
    }
  }
}
