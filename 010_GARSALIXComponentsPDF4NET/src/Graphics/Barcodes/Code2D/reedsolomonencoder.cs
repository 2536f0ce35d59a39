/*
 * Computes Reed-Solomon error-correction codewords over a binary extension field of fieldSize
 * elements, with the given value used as the reduction polynomial. Each Encode call rebuilds its
 * antilog and log tables and builds a generator polynomial from consecutive powers of the field
 * generator, starting at the first power. It then feeds the data through a shift register whose
 * final state is the remainder. The byte and short overloads run the same steps; the short one can
 * hold symbols wider than eight bits. Returned arrays have numEcc+1 entries, and the last one
 * stays zero.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes.Code2D
{
	internal class ReedSolomonEncoder
	{
		protected ReedSolomonEncoder()
		{
		}
		/// <summary>
		/// Adds logarithms modulo fieldSize-1, so a zero operand must be caught first because zero
		/// has no logarithm.
		/// </summary>
		private static int Multiply(int a, int b, int[] logTable, int[] antiLogTable, int fieldSize)
		{
			if (((a == 0) || (b == 0)))
			{
				return 0;
			}
			return antiLogTable[((logTable[a] + logTable[b]) % (fieldSize - 1))];
		}
		public static byte[] Encode(byte[] data, int numEcc, int fieldSize, int primitive)
		{
			return Encode(data, data.Length, numEcc, fieldSize, primitive);
		}
		public static byte[] Encode(byte[] data, int dataLength, int numEcc, int fieldSize, int primitive)
		{
			int i, j, feedback;
			int[] logTable = new int[fieldSize];
			int[] antiLogTable = new int[fieldSize];
			logTable[0] = (1 - fieldSize);
			antiLogTable[0] = 1;
			i = 1;
			for (; (i < fieldSize); i++)
			{
				antiLogTable[i] = (antiLogTable[(i - 1)] * 2);
				if ((antiLogTable[i] >= fieldSize))
				{
					antiLogTable[i] = (antiLogTable[i] ^ primitive);
				}
				// With a primitive reduction polynomial the last entry wraps back to 1, so
				// logTable[1] ends as fieldSize-1, which the modulo in Multiply folds back to
				// exponent 0.
				logTable[antiLogTable[i]] = i;
			}
			int[] generator = new int[(numEcc + 1)];
			generator[0] = 1;
			i = 1;
			for (; (i <= numEcc); i++)
			{
				generator[i] = 0;
			}
			i = 1;
			for (; (i <= numEcc); i++)
			{
				// Multiplies the polynomial by (x + alpha^i); generator[k] is the coefficient of
				// x^k, so numEcc=1 gives [2, 1].
				generator[i] = generator[(i - 1)];
				j = (i - 1);
				for (; (j >= 1); j--)
				{
					generator[j] = (generator[(j - 1)] ^ Multiply(generator[j], antiLogTable[i], logTable, antiLogTable, fieldSize));
				}
				generator[0] = Multiply(generator[0], antiLogTable[i], logTable, antiLogTable, fieldSize);
			}
			byte[] ecc = new byte[(numEcc + 1)];
			i = 0;
			for (; (i < dataLength); i++)
			{
				// Shifts the register one place and adds feedback times the generator; ecc[numEcc]
				// is never written and stays zero as the shifted-in value.
				feedback = (ecc[0] ^ data[i]);
				j = 0;
				for (; (j < numEcc); j++)
				{
					ecc[j] = ((byte)(ecc[(j + 1)] ^ Multiply(feedback, generator[((numEcc - j) - 1)], logTable, antiLogTable, fieldSize)));
				}
			}
			return ecc;
		}
		public static short[] Encode(short[] data, int dataLength, int numEcc, int fieldSize, int primitive)
		{
			int i, j, feedback;
			int[] logTable = new int[fieldSize];
			int[] antiLogTable = new int[fieldSize];
			logTable[0] = (1 - fieldSize);
			antiLogTable[0] = 1;
			i = 1;
			for (; (i < fieldSize); i++)
			{
				antiLogTable[i] = (antiLogTable[(i - 1)] * 2);
				if ((antiLogTable[i] >= fieldSize))
				{
					antiLogTable[i] = (antiLogTable[i] ^ primitive);
				}
				logTable[antiLogTable[i]] = i;
			}
			int[] generator = new int[(numEcc + 1)];
			generator[0] = 1;
			i = 1;
			for (; (i <= numEcc); i++)
			{
				generator[i] = 0;
			}
			i = 1;
			for (; (i <= numEcc); i++)
			{
				generator[i] = generator[(i - 1)];
				j = (i - 1);
				for (; (j >= 1); j--)
				{
					generator[j] = (generator[(j - 1)] ^ Multiply(generator[j], antiLogTable[i], logTable, antiLogTable, fieldSize));
				}
				generator[0] = Multiply(generator[0], antiLogTable[i], logTable, antiLogTable, fieldSize);
			}
			short[] ecc = new short[(numEcc + 1)];
			i = 0;
			for (; (i < dataLength); i++)
			{
				feedback = (ecc[0] ^ data[i]);
				j = 0;
				for (; (j < numEcc); j++)
				{
					ecc[j] = ((short)(ecc[(j + 1)] ^ Multiply(feedback, generator[((numEcc - j) - 1)], logTable, antiLogTable, fieldSize)));
				}
			}
			return ecc;
		}
	}
}
