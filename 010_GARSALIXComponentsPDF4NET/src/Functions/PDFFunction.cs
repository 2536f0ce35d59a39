using System;
using System.Collections.ObjectModel;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Functions
{
    /// <summary>
    /// Abstract class which spesifies the base class for the PDFFunctions.
    /// </summary>
    public abstract class PDFFunction
    {
        private PDFCosObject rawFunction;

#region Constructors
        internal PDFFunction(PDFCosObject rawFunction)
        {
            this.rawFunction = rawFunction;
        }

        /// <summary>
        /// Initializes a new instance of the PDFFunction.
        /// </summary>
        public PDFFunction()
        {
            this.rawFunction = new PDFCosObject();
        }
#endregion

#region Public Properties

        internal PDFCosObject RawFunction
        {
            get { return rawFunction; }
            set { rawFunction = value; }
        }

        /// <summary>
        /// Must be an integer indicating the number of input values.
        /// </summary>
        internal int InputValueCount 
        { 
            get 
            {
                // A function with no /Domain reports zero inputs instead of throwing.
                if (this.Domain == null)
                    return 0;

                // Domain holds a min/max pair per input, so [0 1 0 1] means two inputs.
                return this.Domain.Length / 2;
            } 
        }

        /// <summary>
        /// Must be an integer indicating the number of output values.
        /// </summary>
        internal int OutputValueCount 
        {
            get
            {
                if (this.Range == null)
                    return 0;

                // Range holds a min/max pair per output; a missing /Range gives zero outputs.
                return this.Range.Length / 2;
            }
        }

        /// <summary>
        /// Gets the function specific dictionary.
        /// </summary>
        public PDFDictionary Dictionary 
        {
            get { return rawFunction.Dictionary; }
        }
        
        /// <summary>
        /// Must be an array of 2×m numbers, where m is the number of input values. 
        /// For each i from 0 to m − 1, Domain2iD must be less than or equal to Domain2i + 1D, and the ith input value, xiD, is subject to the constraint Domain2iD lessthanorequalto xiD lessthanorequalto Domain2i+1D</br>
        /// Default value: [0.0 1.0].
        /// Required parameter.
        /// </summary>
        public double[] Domain 
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = rawFunction.Dictionary.GetArray("/Domain", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                // Domain is required, so null is rejected, whereas Range below treats null as
                // removal.
                if (value == null)
                    throw new ArgumentNullException("Domain", "Domain cannot be null.");

                rawFunction.Dictionary.SetArray("/Domain", new PDFArray(value));
            }
        }

        /// <summary>
        /// Must be an array of 2 × n numbers, where n is the number of output values. For each j from 0 to n − 1, Range2jD must be less than or equal to Range2j + 1D, and the jth return value, rjD, is subject to the constraint Range2jD lessthanorequalto rjD lessthanorequalto Range2j+1D. If this constraint is violated, the output value must be adjusted to lie within the range. (Default value: none. This attribute is required for type 0 functions; it is optional for all other types.)
        /// </summary>
        public double[] Range 
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = rawFunction.Dictionary.GetArray("/Range", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                if (value != null)
                {
                    rawFunction.Dictionary.SetArray("/Range", new PDFArray(value));
                }
                else
                {
                    rawFunction.Dictionary.Remove("/Range");
                }
            } 
        }
#endregion

#region Internal methods

        internal static PDFFunction CreateFunction(PDFCosObject rawFunction)
        {
            PDFFunction fnc = null;
            // A missing /FunctionType reads as -1, which, like type 1 or any other unknown number,
            // falls through and returns null.
            int type = rawFunction.Dictionary.GetInteger("/FunctionType", -1);
            switch (type)
            {
                case 0:
                    fnc = new PDFType0Function(rawFunction);
                    break;
                case 2:
                    fnc = new PDFType2Function(rawFunction);
                    break;
                case 3:
                    fnc = new PDFType3Function(rawFunction);
                    break;
                case 4:
                    fnc = new PDFType4Function(rawFunction);
                    break;
            }
            return fnc;
        }      

        /// <summary>
        /// Only function types that override this can be evaluated.
        /// </summary>
        internal virtual double[] Process(double[] arguments)
        {
            throw new NotSupportedException();
        }
#endregion
    }

    /// <summary>
    /// Represents a collection of functions.
    /// </summary>
    public class PDFFunctionCollection : Collection<PDFFunction>
    {
        PDFArray functionsArray;

        internal PDFFunctionCollection(PDFArray rawFunctions)
        {
            this.functionsArray = rawFunctions;
            for (int i = 0; i < rawFunctions.Length; i++)
            {
                // Entries may be indirect objects or inline dictionaries; inline ones are wrapped
                // so both are handled the same way.
                PDFCosObject rawFunction = rawFunctions.GetItem(i) as PDFCosObject;
                if (rawFunction == null)
                {
                    PDFDictionary dictionary = rawFunctions.GetItem(i) as PDFDictionary;
                    if (dictionary != null)
                    {
                        rawFunction = new PDFCosObject(dictionary);
                    }
                }
                // Entries that are neither are skipped, so collection indices can drift from array
                // indices.
                if (rawFunction != null)
                {
                    PDFFunction f = PDFFunction.CreateFunction(rawFunction);
                    // The base insert is called directly so the existing raw entries are not added
                    // to the array a second time.
                    base.InsertItem(i, f);
                }
            }
        }

        /// <summary>
        /// Inserts the object at the specified index.
        /// </summary>
        /// <param name="index"></param>
        /// <param name="newItem"></param>
        protected override void InsertItem(int index, PDFFunction newItem)
        {
            base.InsertItem(index, newItem);
            // The raw array is only extended when it does not already hold this function's object,
            // keeping both lists in step without duplicates.
            if (functionsArray.IndexOf(newItem.RawFunction) == -1)
                functionsArray.Insert(index, newItem.RawFunction);
        }

        /// <summary>
        /// Replaces the item at the specified index.
        /// </summary>
        /// <param name="index"></param>
        /// <param name="newItem"></param>
        protected override void SetItem(int index, PDFFunction newItem)
        {
            PDFFunction oldItem = this[index];
            base.SetItem(index, newItem);
            // The old raw entry is replaced in place so the underlying array stays in step.
            int rawIndex = (oldItem != null) ? functionsArray.IndexOf(oldItem.RawFunction) : -1;
            if (rawIndex != -1)
            {
                functionsArray.Remove(oldItem.RawFunction);
                functionsArray.Insert(rawIndex, newItem.RawFunction);
            }
        }

        /// <summary>
        /// Removes the item at the specified index.
        /// </summary>
        /// <param name="index"></param>
        protected override void RemoveItem(int index)
        {
            PDFFunction removedItem = this[index];
            base.RemoveItem(index);
            // The raw entry is removed by identity, so the collection and the underlying array
            // stay in step.
            functionsArray.Remove(removedItem.RawFunction);
        }

        /// <summary>
        /// Clears all items.
        /// </summary>
        protected override void ClearItems()
        {
            base.ClearItems();
            functionsArray.Clear();
        }
    }
}
