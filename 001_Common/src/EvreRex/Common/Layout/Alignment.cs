namespace EvreRex.Common.Layout
{
	/// <summary>
	/// Where content sits in its rectangle. The nine Top/Middle/Bottom names are the positions;
	/// the other names stand for the same positions under the names the callers use.
	/// </summary>
	public enum Alignment
	{
		TopLeft = 0,
		TopCenter = 1,
		TopRight = 2,
		MiddleLeft = 3,
		MiddleCenter = 4,
		MiddleRight = 5,
		BottomLeft = 6,
		BottomCenter = 7,
		BottomRight = 8,

		NW = TopLeft,
		N = TopCenter,
		NE = TopRight,
		W = MiddleLeft,
		E = MiddleRight,
		SW = BottomLeft,
		S = BottomCenter,
		SE = BottomRight,
		LowerRight = BottomRight,
		RightBottom = BottomRight,

		Left = MiddleLeft,
		Near = MiddleLeft,
		Far_Left = MiddleLeft,
		CenterLeft = MiddleLeft,
		Center = MiddleCenter,
		CenterCenter = MiddleCenter,
		CenterMiddle = MiddleCenter,
		Near_Center = MiddleCenter,
		Right = MiddleRight,
		Far = MiddleRight,
		Far_Right = MiddleRight,
		CenterRight = MiddleRight,
		RightInset = MiddleRight
	}
}
