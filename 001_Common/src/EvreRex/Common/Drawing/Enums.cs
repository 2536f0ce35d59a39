namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// Brush types.
	/// </summary>
	public enum BrushType
	{
		BrushTypeSolidColor = 0,
		BrushTypeHatchFill = 1,
		BrushTypeTextureFill = 2,
		BrushTypePathGradient = 3,
		BrushTypeLinearGradient = 4
	}

	/// <summary>
	/// Dash cap styles.
	/// </summary>
	public enum DashCap
	{
		/// <summary>
		/// No member uses 1. Keep the explicit numbers rather than renumbering.
		/// </summary>
		DashCapFlat = 0,
		DashCapRound = 2,
		DashCapTriangle = 3
	}

	/// <summary>
	/// Dash styles.
	/// </summary>
	public enum DashStyle
	{
		DashStyleSolid = 0,
		DashStyleDash = 1,
		DashStyleDot = 2,
		DashStyleDashDot = 3,
		DashStyleDashDotDot = 4,
		DashStyleCustom = 5
	}

	/// <summary>
	/// Result of checking whether a feature is available.
	/// </summary>
	public enum FeatureCheck
	{
		/// <summary>
		/// Zero is NotYetChecked, so a field that was never assigned reads as unchecked.
		/// </summary>
		NotYetChecked = 0,
		Present = 1,
		NotPresent = 2
	}

	/// <summary>
	/// Fill modes.
	/// </summary>
	public enum FillMode
	{
		FillModeAlternate = 0,
		FillModeWinding = 1
	}

	/// <summary>
	/// Flush intentions.
	/// </summary>
	public enum FlushIntention
	{
		FlushIntentionFlush = 0,
		FlushIntentionSync = 1
	}

	/// <summary>
	/// Gradient direction.
	/// </summary>
	public enum GradientFillDirection
	{
		TopToBottom = 0,
		LeftToRight = 1,
		/// <summary>
		/// No direction chosen; drawn as LeftToRight, like any value other than TopToBottom.
		/// </summary>
		None = 2,
		FillVertical = TopToBottom,
		Downwards = TopToBottom,
		FillHorizontal = LeftToRight,
		Horizontal = LeftToRight
	}

	/// <summary>
	/// Line cap styles.
	/// </summary>
	public enum LineCap
	{
		/// <summary>
		/// 240 masks the anchor bits. Anchor caps run 16 to 20, so ArrowAnchor 20 &amp; 240 = 16,
		/// while Flat through Triangle give 0.
		/// </summary>
		LineCapAnchorMask = 240,
		LineCapArrowAnchor = 20,
		LineCapCustom = 255,
		LineCapDiamondAnchor = 19,
		LineCapFlat = 0,
		LineCapNoAnchor = 16,
		LineCapRound = 2,
		LineCapRoundAnchor = 18,
		LineCapSquare = 1,
		LineCapSquareAnchor = 17,
		LineCapTriangle = 3
	}

	/// <summary>
	/// Line join styles.
	/// </summary>
	public enum LineJoin
	{
		LineJoinMiter = 0,
		LineJoinBevel = 1,
		LineJoinRound = 2,
		LineJoinMiterClipped = 3
	}

	/// <summary>
	/// Pen alignments.
	/// </summary>
	public enum PenAlignment
	{
		PenAlignmentCenter = 0,
		PenAlignmentInset = 1
	}

	/// <summary>
	/// Rectangle corners.
	/// </summary>
	public enum RectCorners
	{
		/// <summary>
		/// Values are single bits meant to be combined, e.g. TopLeft | BottomRight = 9. Without
		/// [Flags], ToString prints 9.
		/// </summary>
		None = 0,
		TopLeft = 1,
		TopRight = 2,
		BottomLeft = 4,
		BottomRight = 8,
		Upper = TopLeft | TopRight,
		Lower = BottomLeft | BottomRight,
		Left = TopLeft | BottomLeft,
		Right = TopRight | BottomRight,
		All = Upper | Lower
	}

	/// <summary>
	/// Smoothing modes.
	/// </summary>
	public enum SmoothingMode
	{
		SmoothingModeAntiAlias = 4,
		SmoothingModeDefault = 0,
		SmoothingModeHighQuality = 2,
		SmoothingModeHighSpeed = 1,
		SmoothingModeInvalid = -1,
		SmoothingModeNone = 3,
		Default = SmoothingModeDefault,
		AntiAlias = SmoothingModeAntiAlias
	}

	/// <summary>
	/// Units of measure.
	/// </summary>
	public enum Unit
	{
		UnitWorld = 0,
		UnitDisplay = 1,
		UnitPixel = 2,
		UnitPoint = 3,
		UnitInch = 4,
		UnitDocument = 5,
		UnitMillimeter = 6
	}

	/// <summary>
	/// Warp modes.
	/// </summary>
	public enum WarpMode
	{
		WarpModePerspective = 0,
		WarpModeBilinear = 1
	}
}
