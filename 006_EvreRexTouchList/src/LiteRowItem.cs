/*
 * A small row record of two texts and left and right image indices that default to -1; only the
 * four-value constructor clears IsEmpty.
 */
namespace EvreRex.TouchList
{
    internal class LiteRowItem
	{
		public string Text1 = string.Empty;
		public string Text2 = string.Empty;
		public int LeftImageIndex = -1;
		public int RightImageIndex = -1;

		public bool IsEmpty = true;
		public LiteRowItem()
		{
		}

		public LiteRowItem(int leftImgIndex, string tx1, string tx2, int rightImgIndex)
		{
			LeftImageIndex = leftImgIndex;
			Text1 = tx1;
			Text2 = tx2;
			RightImageIndex = rightImgIndex;
			IsEmpty = false;
		}
	}
}
