#region Using Directives

using System;
using System.Collections.Generic;

using GARSALIX.Components.PDF4NET;

#endregion

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents the basic type of a Cos object 
    /// </summary>
	enum CosObjectType
    {
		/// <summary>
		/// Members are implicitly numbered from 0 in declaration order, so reordering changes their
		/// int values.
		/// </summary>
		File,
		IndirectReference,
		Cos,
		Dictionary,
		Array,
		Number,
		String,
		Name,
		Bool,
		Stream
    }
}
