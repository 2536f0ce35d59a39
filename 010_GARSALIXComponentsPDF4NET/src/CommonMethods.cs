using System;
using System.IO;
using System.Text;
using System.Globalization;


namespace GARSALIX.Components.PDF4NET
{

	/// <summary>
	/// Helpers for reading bits with various sizes and writing big-endian integers
	/// </summary>
	internal class BitStreamHelper
	{
		/// <summary>
		/// Reads bits from byte then decrements the sourceBitIndex. If the sourceBitIndex gets 0
		/// it sets it to 8 and reads the next byte. If the byte is endofstream it returns false. Otherwise
		/// it returns true
		/// </summary>
		/// <param name="bitCount">Number of bits to read</param>
		/// <param name="br">Input stream reader</param>
		/// <param name="sourceByte">Current byte</param>
		/// <param name="sourceBitIndex">Index of input byte</param>
		/// <param name="bitResult">Return value which has the resultant bits</param>
		public static bool ReadBits( int bitCount, BinaryReader br, ref byte sourceByte, ref int sourceBitIndex, out int bitResult )
		{
			// Indicates whether we reached the end of input stream
			bool hasNext = true ;

			bitResult = 0;

			int i1 = 0 ;
			int i2 = 0 ;

			// If the bit count to be copied in fits in current buffer then proceed
			if (bitCount <= sourceBitIndex )
			{
				// Bits are taken from the high end, and sourceBitIndex counts the unread low bits.
				// For example, index 8 and count 3 shift by 5 and leave the index at 5.
				i1 = sourceBitIndex - bitCount;
				i2 = bitCount;
				bitResult = ( sourceByte >> i1 & BitMasks[i2]);
				sourceBitIndex -= bitCount;

				// If the index is zero
				if ( sourceBitIndex == 0)
				{
					// Continue reading the next byte
					int readvalue = br.BaseStream.ReadByte();
					
					// End of stream is reported here and at the end of a spanning read. Mid-code
					// reads in the spanning path use BinaryReader.ReadByte, which throws at end of stream.
					if ( readvalue >= 0 )
					{
						sourceByte = (byte) readvalue;

						// Each time a byte is read source bit index is set to 8
						sourceBitIndex = 8;
					}
						// If we reached the end of the input stream then return false
					else
						hasNext = false;
				}
			}
			else
			{
				// Start bit index
				i2 = sourceBitIndex;
				i1 = 0;

				// Current buffer remaining bit count
				int existingbitlen = sourceBitIndex;
   
				// Additional bit len
				int additionalbitlen = bitCount - existingbitlen;
				
				do
				{
					// Add them into current byte stream number ( fitting into int )
					int retval = ( sourceByte >> i1 & BitMasks[i2]);
					// Earlier bits are shifted left by the count still to read, giving a
					// big-endian result. For example, 3 leftover bits then 5 more give leftover <<
					// 5 plus the next top 5 bits.
					retval <<= additionalbitlen;

					// Add it to total result byte
					bitResult = bitResult + retval;

					// Decrease the bit count left to be read
					bitCount -= existingbitlen;

					if ( bitCount == 0)
					{
						if (sourceBitIndex == 8 )
						{
							int nextvalue = br.BaseStream.ReadByte();
							if ( nextvalue >= 0 )
								sourceByte = (byte) nextvalue;
							else
								hasNext = false;
						}
						break;
					}

					// Get the next 8 bit byte
					sourceByte = (byte) br.ReadByte();
					
					// Set the remaining index to 8 = BITS_OF_BYTE
					sourceBitIndex = 8;

					if (bitCount >= 8)
					{
						existingbitlen = 8;
						i2 = 8;
						additionalbitlen = bitCount - existingbitlen;
					}
					else
					{
						existingbitlen = bitCount;
						i2 = existingbitlen;
						// A partial final byte supplies its top bits, so it is shifted right by 8
						// minus the count.
						i1 = 8 - existingbitlen;
						additionalbitlen = 0;

						// We must also update source bit index to reflect that
						// if we have finished the current single byte with having more bits to read

						sourceBitIndex = sourceBitIndex - existingbitlen;
					}
				} while( true );
			}
			
			// return the value
			return hasNext;
		}

		/// <summary>
		/// Writes int into file in binary format (use it with padding algorithm)
		/// </summary>
		internal static void WriteBigEndian( Stream stream , int value )
		{
			// The most significant byte is written first. Negative values give their
			// two's-complement bytes.
			stream.WriteByte((byte)((value >> 24) & 0xFF));
			stream.WriteByte((byte)((value >> 16) & 0xFF));
			stream.WriteByte((byte)((value >> 8) & 0xFF));
			stream.WriteByte((byte)((value) & 0xFF));
		}

		internal static void WriteBigEndian( Stream stream , Int16 value )
		{
			stream.WriteByte((byte)((value >> 8) & 0xFF));
			stream.WriteByte((byte)((value) & 0xFF));		
		}

		private static byte[] BitMasks = { 0x0 , 0x1 , 0x3 , 0x7 , 0xF , 0x1F , 0x3F , 0x7F , 0xFF };
	}

	/// <summary>
	/// Provides helper methods for pdf4net.Common namespace. Shouldn't be used by outside world.
	/// </summary>
	internal class CommonMethods
	{
		/// <summary>
		/// Internal constructor.
		/// </summary>
		internal CommonMethods () {}
        		
		/// <summary>
		/// Gets an indication whether string requires encoding
		/// </summary>
		internal static bool RequiresUnicode( String arg )
		{
			if ( arg == null )
				return false;

			// because of string encoding
			// strings in UNICODE and default encoding can be determined
			for ( int i = 0 ; i < arg.Length ; i++ )
			{

				// Any char above 255 cannot fit in one byte and sends EncodePdfString down the
				// UTF-16 path.
				if ( arg[i] > 255 ) // requires UNICODE strings
					return true;
			}

			// requires no conversion
			return false;
		}

		/// <summary>
		/// Checks if character is hexadecimal digit
		/// </summary>
		/// <returns>True if hexadecimal digit; otherwise false.</returns>
		internal static bool IsHexDigit( byte  b )
		{
			return b == 48 || b== 49 || b ==50 || b== 51 || b ==52 || b== 53 || b ==54 || b== 55 || b ==56 || b== 57 || b ==65 || b== 66 || b ==67 || b== 68 || b ==69 || b== 70 || b == 97 || b== 98 || b ==99 || b== 100 || b ==101 || b== 102 ;
		}

		/// <summary>
		/// convert external representation of real number to internal
		/// </summary>
		internal static double ParseReal( byte[] bytes )
		{
			double result = 0;
			double ten = 1 ;

			// Parses right to left. Each digit is weighted by a growing power of ten, and a point
			// divides what follows it: "12.5" gives 5, then 0.5, then 12.5. A minus negates what
			// has been read so far, and other bytes are skipped.
			for ( int i = bytes.Length - 1 ; i >= 0 ; i-- )
			{
				if ( bytes[i] == 10 || bytes[i]==13 || bytes[i]==32 ) // "\n" || "\r" || " "
					continue ;
				else if ( bytes[i] == 46 ) // .
				{
					result /= ten;
					ten = 1;
				}
				else if ( bytes[i] == 45 ) // -
				{
					result = -result;
				}
				else if ( bytes[i] >= 48 && bytes[i] <= 57 ) // 0 - 9
				{
					result = result + ( bytes[i] - 48) * ten;
					ten = ten * 10;
				}
			}

			return result;
		}

		internal static int ReadInt16( byte[] buffer , int offset)
		{
			// Little-endian, low byte first. The Int16 cast sign-extends, so 0xFF, 0xFF gives -1.
			return (Int16)(buffer[offset] + buffer[offset + 1] * 256);
		}

		internal static int ReadInt32( byte[] buffer , int offset)
		{
			// Little-endian. A top byte above 0x7F wraps the int result negative under unchecked
			// arithmetic.
			return buffer[offset] + buffer[offset + 1] * 256 + buffer[offset + 2] * 256 * 256 + buffer[offset + 3] * 256 * 256 *256;
		}

		/// <summary>
		/// convert DateTime to string format yyyy-MM-ddTHH:mm:ssK
		/// </summary>
		internal static String ToXmpDateString( DateTime dt )
		{
			// set to current date time
			if ( dt == DateTime.MinValue) 
				dt = DateTime.Now; 


			// DateTime.MinValue is treated as unset and replaced with the current local time.
			string str = dt.ToString( "yyyy-MM-ddTHH:mm:ss" , CultureInfo.InvariantCulture ) ;

			// get utc offset
			TimeSpan utcOffset = System.TimeZone.CurrentTimeZone.GetUtcOffset( dt ) ;

			// The sign comes from the total ticks and both parts are made positive, so -5:30
			// prints as "-05:30".
			string sign = ( utcOffset.Ticks < 0 ) ? "-" : "+";

			int hours = (utcOffset.Hours < 0) ? -utcOffset.Hours : utcOffset.Hours ;
			int minutes =(utcOffset.Minutes < 0) ? -utcOffset.Minutes : utcOffset.Minutes ;

			str = str + sign + hours.ToString("00", CultureInfo.InvariantCulture) + ":" + minutes.ToString("00", CultureInfo.InvariantCulture);

			return str;
		}

		/// <summary>
		/// convert DateTime to string format D:yyyyMMddHHmmss
		/// </summary>
		internal static String ToPdfDateString( DateTime dt )
		{
			// set to current date time
			if ( dt == DateTime.MinValue) 
				dt = DateTime.Now; 
	
			string str = "D:" + dt.ToString( "yyyyMMddHHmmss" , CultureInfo.InvariantCulture ) ;
	
			// get utc offset
			TimeSpan utcOffset = System.TimeZone.CurrentTimeZone.GetUtcOffset( dt ) ;
	
			string sign = ( utcOffset.Ticks < 0 ) ? "-" : "+";
	
			int hours = (utcOffset.Hours < 0) ? -utcOffset.Hours : utcOffset.Hours ;
			int minutes =(utcOffset.Minutes < 0) ? -utcOffset.Minutes : utcOffset.Minutes ;
	
			// The PDF form writes the offset with apostrophes, as in +02'00'.
			str = str + sign + hours.ToString("00", CultureInfo.InvariantCulture) + "\'" + minutes.ToString("00", CultureInfo.InvariantCulture) + "\'" ;
	
			return str;
		}

		/// <summary>
		/// Convert String in the format of D:YYYYMMDDHHmmSSOHH'mm' to DateTime
		/// </summary>
		internal static DateTime ParsePdfDate( String str)
		{
			DateTime result = DateTime.MinValue;

			if ((str != "") && (str != null))
			{                               

				if ( str.StartsWith( "D:") )
					str = str.Substring( 2 ) ;

				// check UTC offset
				int index = str.IndexOfAny( new char[] { '+' , '-' , 'Z' } ) ;

				// Everything from the first '+', '-' or 'Z' is the offset. The remainder must
				// match yyyyMMddHHmmss exactly.
				string utcoffset = "" ;

				if ( index != -1 )
				{
					utcoffset = str.Substring( index ) ;
					str = str.Substring( 0 , index ) ;
				}

				int sign = 1 ;
				// if utc offset is defined
				if ((utcoffset.Length > 0) && (!utcoffset.StartsWith("Z") ))
				{
					// if it is negative set sign 
					if ( utcoffset.StartsWith( "-" ) )

						sign = -1;
					// remove sign character
					utcoffset = utcoffset.Substring( 1 ) ;

					// Apostrophes are removed so that "05'30'" becomes "0530" for the fixed
					// substrings below.
					utcoffset = utcoffset.Replace( "'" , "" );
				}
				else
					utcoffset = "0000" ;


				// If ParseExact fails, MinValue is returned. If the offset fails to parse, the
				// date parsed so far is returned without the offset applied.
				try
				{
					result = DateTime.ParseExact( str , "yyyyMMddHHmmss" , CultureInfo.InvariantCulture ) ;
					int hour = sign * int.Parse ( utcoffset.Substring ( 0 , 2 ) );
					int minute = sign * int.Parse( utcoffset.Substring( 2 , 2 ) ) ;			
					// Subtracting the offset gives UTC, which is then converted to local time;
					// 12:00 at +02'00' becomes 10:00 UTC.
					result = result.AddHours( -hour ) ;
					result = result.AddMinutes( -minute );
					result = result.ToLocalTime(); 
				}
				catch{}
			}
			return result ;
		}

		/// <summary>
		/// Converts an array of bytes to a string
		/// </summary>
		/// <param name="bytes">The array or bytes to convert</param>
		internal static string ToHexString( byte[] bytes )
		{
			return ToHexString( bytes , 0 , bytes.Length ) ;
		}

		/// <summary>
		/// Converts an array of bytes to a string
		/// </summary>
		/// <param name="bytes">The array or bytes to convert</param>
		internal static string ToHexString( byte[] bytes , int start , int end )
		{
			StringBuilder builder = new StringBuilder () ;

			// end is exclusive. Each byte becomes two uppercase hex digits.
			for ( int i = start ; i < end ; i++ )
				builder.AppendFormat ( CultureInfo.InvariantCulture , "{0:X02}" , bytes[i] ) ;

			return builder.ToString () ;

		}

		/// <summary>
		/// Converts an array of bytes to a string with &lt; and &gt; as the surrounding characters
		/// </summary>
		/// <param name="bytes">The array or bytes to convert</param>
		internal static string ToHexLiteral( byte[] bytes )
		{
			return ToHexLiteral( bytes , 0 , bytes.Length) ;
		}

		/// <summary>
		/// Converts an array of bytes into a valid HexaDecimal string representation.
		/// </summary>
		internal static string ToHexLiteral( byte[] bytes , int start , int end )
		{
			StringBuilder builder = new StringBuilder () ;			
			builder.AppendFormat ( CultureInfo.InvariantCulture , "<{0}>" , ToHexString( bytes , start , end ) ) ;
			return builder.ToString () ;
		}

		/// <summary>
		/// Converts an array of bytes into a PDF String type. 
		/// </summary>
		internal static string DecodePdfString( byte[] bytes)
		{
			if(bytes != null)
			{
				if(bytes.Length >= 2)
				{
					// A leading FE FF or FF FE selects UTF-16 and is stripped. Anything else,
					// including a single byte, is read as windows-1252.
					if( bytes[0] == 0xFE && bytes[1] == 0xFF )
					{
						return System.Text.Encoding.BigEndianUnicode.GetString( bytes , 2 , bytes.Length - 2 ) ;
					}
					else if( bytes[0] == 0xFF && bytes[1] == 0xFE )
					{
						return System.Text.Encoding.Unicode.GetString( bytes , 2 , bytes.Length - 2 ) ;
					}
					else
					{
						return System.Text.Encoding.GetEncoding( "windows-1252" ).GetString( bytes , 0 , bytes.Length )  ;
					}
				}
				else
				{
					return System.Text.Encoding.GetEncoding( "windows-1252" ).GetString( bytes , 0 , bytes.Length )  ;
				}
			}
			// A null input gives "" rather than null.
			return "" ;
		}

		internal static byte[] EncodePdfString( String value)
		{
			byte[] data = null ;

			if ( value != null )
			{			
				// requires UNICODE strings
				if ( RequiresUnicode( value ) )
				{
					// Allocates two bytes per UTF-16 unit plus two for the FE FF mark.
					data = new byte[value.Length * 2 + 2];				
					data[0] = (byte) 0xFE;
					data[1] = (byte) 0xFF;

					System.Text.Encoding.BigEndianUnicode.GetBytes ( value, 0 , value.Length , data , 2 );
				}
				else // asci string
				{
					data = new byte[value.Length];					
					System.Text.Encoding encoding = System.Text.Encoding.GetEncoding( "windows-1252" );
					encoding.GetBytes ( value , 0 , value.Length , data , 0 );
				}			
			}

			// A null input returns null.
			return data;
		}

		/// <summary>
		/// this conversion is different from EncodePdfString which converts UNICODE to PdfDocEncoding
		/// </summary>
		internal static byte[] ToRawBytes( String value )
		{
			// Each char keeps only its low byte, so chars above 255 lose their high bits.
			byte[] data = new byte[value.Length];	
			for ( int i = 0 ; i < value.Length ; i++ )
				data[i] = (byte)value[i];
			return data;
		}

		/// <summary>
		/// converts byte array to .NET UNICODE string
		/// </summary>
		internal static String ToRawString( byte[] value)
		{
			StringBuilder stb = new StringBuilder( value.Length );
			for ( int i = 0 ; i < value.Length ; i++ )
				stb.Append( (Char) value[i] );
			return stb.ToString();
		}

		/// <summary>
		/// Decodes a hexadecimal or literal string token
		/// </summary>
		internal static byte[] ParseStringToken( byte[] bytes )
		{
			byte[] data = null ; 

			// if < ... >
			if ( bytes[0] == '<' ) // Hexadecimal string
			{
				// The first byte picks the form. Hex digits are collected, and every other byte,
				// including the delimiters and whitespace, is ignored.
				byte[] digits = new byte[bytes.Length];
				int num = 0 ;

				for ( int i = 0 ; i < bytes.Length ; i++ )
				{
					// check it it is hexadecimal
					if ( IsHexDigit( bytes[i] ) )
					{
						digits[num++] = bytes[i]; 
					}
				}

				// if len is odd number add 0 to the end
				if ( num % 2 == 1 )
					digits[num++] = (byte)'0';

				// An odd digit count was padded with '0', so "<ABC>" yields AB then C0.
				data = new byte[num / 2] ;

				// take each two character
				byte d1 = 0 , d2 = 0 ;
				for ( int i = 0 ; i < num/2 ; i++ )
				{
					d1 = byte.Parse( ((char)digits[2 * i]).ToString() , NumberStyles.AllowHexSpecifier);
					d2 = byte.Parse( ((char)digits[2 * i + 1]).ToString() , NumberStyles.AllowHexSpecifier);

					data[i] = (byte)( d1 * 16 + d2 );
				}
			}
			else // Literal string and escape considerations
			{               
				// The output never exceeds the input length, because escapes only shrink the text.
				byte[] result = new byte[bytes.Length];
				// omit '(' and ')'
				int j = 0;
				// level counts unescaped parentheses. The closing one that brings it to zero ends
				// the string and is not copied.
				int level = 1;
				for ( int i = 1 ; i < bytes.Length ; i++ , j++ )
				{
					if ( bytes[i] == '\\' ) // escape sequence
					{
						if ( ( i + 1 ) < bytes.Length )
						{
							if ( bytes[i+1] == '(' || bytes[i+1] == ')' || bytes[i+1] == '\\') // literal \ or (
							{
								++i;
								result[j] = bytes[i];
							}
							else if ( Char.IsDigit( (char) bytes[i+1] ) )
							{ // octal notation 
								int k;
								// Reads at most three octal digits: the first digit after the
								// backslash plus up to two more in 0-7. For example, \101 gives
								// 65.
								for( k =i+2 ; k < bytes.Length && Char.IsDigit( (char)bytes[k] ) && bytes[k]>= '0' && bytes[k]<= '7' && (k - (i+2) < 2) ; k++ );
								k = k - (i+2) + 1 ;
								byte val = 0 ;
								for ( int z = k ; z > 0 ; z-- )
									val += (byte)( ( bytes[i+z] - '0' ) * (byte)Math.Pow( 8, k - z ) );

								i += k ;
								result[j] = val;
							}
							else if (bytes[i+1] == (byte)'\r' || bytes[i+1] == (byte)'\n' ) // escaped EOL will be ignored
							{					
								// A backslash before CR, LF or CRLF is a line continuation, so
								// nothing is written and j is rewound.
								if ( bytes[i+1] == (byte)'\r' && (i+2) <= bytes.Length-1 && bytes[i+2] == (byte)'\n')
									++i;

								++i;
								--j;
							}
							else if ( bytes[i+1] == 'n' || bytes[i+1] == 'r' )
							{
								result[j] =  bytes[i+1] == 'n' ? (byte)'\n' : (byte)'\r'; 
								++i;
							}
							else
							{
								switch ( bytes[i+1] )
								{							
									case (byte) 'b' : ++i ; result[j] = 8; break;
									case (byte) 'f' : ++i ; result[j] = 12; break;
									case (byte) 't' : ++i ; result[j] = 9; break;
									// An unknown escape drops the backslash, and the following
									// byte is copied on the next pass.
									default: --j;  break;
								}
							}
						}
					}
					else if ( bytes[i] == (byte)'(' )
					{
						++level;					
						result[j] = bytes[i];
					}
					else if ( bytes[i] == (byte)')' )
					{
						--level;
						if ( level == 0 )
							break;
						result[j] = bytes[i];
					}
					else
						result[j] = bytes[i];
				}
				
				// j counts the bytes written. Breaking on the closing parenthesis skips the
				// increment, so it is not counted.
				data = new byte[j];
				Array.Copy( result , 0 , data , 0 , data.Length );
			}

			return data;
		}

	}

}
