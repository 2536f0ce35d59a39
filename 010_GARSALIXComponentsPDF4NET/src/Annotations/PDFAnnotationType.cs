namespace GARSALIX.Components.PDF4NET.Annotations
{
    #region Using Directives


    #endregion	
    
    /// <summary>
    /// Unknown is the first member (0), so a default or unrecognized value maps to Unknown.
    /// </summary>
    public enum PDFAnnotationType
    {
        /// <summary>
        /// Unknown annotation type.
        /// </summary>
        Unknown,
		/// <summary>
		/// Text annotation.
		/// </summary>
		Text,
		/// <summary>
		/// Free-text annotation.
		/// </summary>
		FreeText,
		/// <summary>
		/// Rubber-stamp annotation.
		/// </summary>
		Stamp,
		/// <summary>
		/// File attachment annotation.
		/// </summary>
		FileAttachment,
		/// <summary>
		/// Square or rectangle annotation.
		/// </summary>
		Rectangle,
		/// <summary>
		/// Circle or ellipse annotation.
		/// </summary>
		Ellipse,
		/// <summary>
		/// Line annotation.
		/// </summary>
		Line,
        /// <summary>
        /// Hypertext link annotation.
        /// </summary>
        Link,        
		/// <summary>
		/// Free-hand “scribble” annotation.
		/// </summary>
		Ink,
		/// <summary>
		/// Text markup annotation (highlight).
		/// </summary>
		Highlight,
		/// <summary>
		/// Text-markup annotation (underline).
		/// </summary>
		Underline,
		/// <summary>
		/// Text-markup annotation (strikeout).
		/// </summary>
		StrikeOut,
		/// <summary>
		/// Text-markup annotation (wiggled underline).
		/// </summary>
		Squiggly,
		/// <summary>
		/// Widget annotation.
		/// </summary>
		Widget,
		/// <summary>
		/// 3D annotation.
		/// </summary>
		_3D,
		/// <summary>
		/// Movie annotation.
		/// </summary>
		Movie,
		/// <summary>
		/// Shockwave/flash annotation.
		/// </summary>
		Flash
    }
}
