namespace GARSALIX.Components.PDF4NET.Cos
{
    using System;

    /// <summary>
    /// Represents token type.
    /// </summary>
	enum CosTokenType
    {
		/// <summary>
		/// Invalid and None are distinct from Null, which is the literal null object token.
		/// </summary>
		Invalid,

		None,

		Null,
        
		/// <summary>
		/// Token is name-driven object
		/// </summary>
		Name,
        
		/// <summary>
		/// Token is number object
		/// </summary>
		Number,
        
		/// <summary>
		/// Token is string object
		/// </summary>
		String,
        
		/// <summary>
		/// Token is boolean object
		/// </summary>
		Boolean,

		/// <summary>
		/// Token is array object
		/// </summary>
		Array,

		/// <summary>
		/// Token is dictionary object
		/// </summary>
		Dictionary,
        
		/// <summary>
		/// Token is instruction
		/// </summary>
		Literal,

		/// <summary>
		/// Token for an object reference made of object number and generation.
		/// </summary>
		IndirectReference,

		Stream,

		/// <summary>
		/// Token is object start label
		/// </summary>
		ObjectStart,

		/// <summary>
		/// Token is object end label
		/// </summary>
		ObjectEnd,

		Trailer,

		Comment,

		PostscriptFunction
    }
}
