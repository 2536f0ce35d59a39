/*
 * A text item style that reports scroll sizes. The document size is the row's string wrapped to
 * the style's width, and the view size is the style's own bounds; the text can scroll when the
 * document is taller.
 */
namespace EvreRex.TouchList
{
    using System;
    using System.Drawing;
    using EvreRex.Common.TextRenderer;

    public class ScrollableItemStyleText : ItemStyleText, IScrollableItemStyle
    {
        private Boolean _scrollingEnabled = false;

        public ScrollableItemStyleText()
            : base()
        {
        }


        #region IScrollableItemStyle Members
        public Size GetDocumentDimensions(Graphics gr, RowItem rowItem)
        {
            // A null row, null data or non-string data gives Size.Empty, leaving nothing to
            // scroll.
            if (rowItem == null || rowItem.Data == null || rowItem.Data is String == false)
                return Size.Empty;

            // Width comes from Bounds; only the height comes from the wrapped measurement.
            Size textSize = TextWrapper.MeasureWrappedText(gr, Bounds, rowItem.Data as String, Font);
            return new Size(Bounds.Width, textSize.Height);
        }

        public Size GetViewDimensions(Graphics gr)
        {
            Rectangle rc = this.Bounds;
            return new Size(this.Bounds.Width, this.Bounds.Height);
        }
        #endregion

        public bool ScrollingEnabled
        {
            get { return _scrollingEnabled; }
            set { _scrollingEnabled = value; }
        }


        /// <summary>
        /// Persisted only when true, which matches the false default of the field.
        /// </summary>
        protected virtual bool ShouldSerializeScrollingEnabled()
        {
            return this.ScrollingEnabled;
        }
        protected virtual void ResetScrollingEnabled()
        {
            this.ScrollingEnabled = false;
        }
    }
}
