/*
 * Supplies spot colors as static read-only properties of the partial PDFPantoneColor class, one
 * property per named color in this range. Every getter takes the same three steps: it builds a
 * PDFType2Function whose C1 array holds four output values, sets it as the TintTransform of a new
 * PDFSeparationColorSpace whose Colorant is the color's name string, and passes that color space
 * to the PDFPantoneColor constructor. The getters share no state and nothing is cached, so each
 * read allocates a new function, color space and color. In every C1 array here the first of the
 * four values is zero.
 */
using System;
using System.Drawing;
using GARSALIX.Components.PDF4NET.Functions;


namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces   
{
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Under the PDF Type 2 (exponential interpolation) rule y = C0 + x^N × (C1 − C0), an input
        /// tint of 1 gives exactly C1 whatever C0 and N are, because 1^N is 1. So at full tint this
        /// color yields 0, 0.5, 0.28, 0.2, and lower tints move toward C0.
        /// </summary>
        public static PDFPantoneColor PANTONE695 
        {  
            // No backing field is kept; each read goes through the steps below again, so two reads
            // give two distinct objects.
            get
            {
                // The function is created first because the color space below needs it as its tint
                // transform.
                PDFType2Function t = new PDFType2Function(true);
                // The array length fixes how many output values the tint transform produces; all
                // arrays here have four entries.
                t.C1 = new Double[] {0.000000, 0.500000, 0.280000, 0.200000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                // In a PDF Separation color space the colorant name identifies the ink. This exact
                // string, with its space and trailing " C", is what gets written, so a changed
                // spelling names a different colorant.
                cs.Colorant = "PANTONE 695 C";
                // The tint transform turns the single tint value of this separation into the four
                // values of C1 at full strength.
                cs.TintTransform = t; 
                // The color space is fully set up before it reaches the constructor, so the color
                // gets both its name and its transform.
                return new PDFPantoneColor(cs);                      
            } 
        }
    
        /// <summary>
        /// Each nonzero value is higher than in PANTONE695: 0.6 against 0.5, 0.36 against 0.28 and
        /// 0.32 against 0.2.
        /// </summary>
        public static PDFPantoneColor PANTONE696  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.600000, 0.360000, 0.320000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 696 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs); 
            }
        }
        /// <summary>
        /// The values keep rising from PANTONE696: 0.68, 0.47 and a fourth value of 0.42, the
        /// largest in the 695–697 group.
        /// </summary>
        public static PDFPantoneColor PANTONE697  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.680000, 0.470000, 0.420000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 697 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);          
            }  
        }
        /// <summary>
        /// A lighter group begins here: the fourth value is zero, and the second value climbs from
        /// 0.16 here to 0.9 at PANTONE704.
        /// </summary>
        public static PDFPantoneColor PANTONE698  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.160000, 0.080000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 698 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);         
            }    
        }
        /// <summary>
        /// Second value 0.24 and third value 0.10, both above PANTONE698's 0.16 and 0.08; the
        /// fourth stays zero.
        /// </summary>
        public static PDFPantoneColor PANTONE699  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.240000, 0.100000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 699 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs); 
            } 
        }
        /// <summary>
        /// Full tint gives 0, 0.36, 0.14, 0; the third value rises more slowly than the second.
        /// </summary>
        public static PDFPantoneColor PANTONE700  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.360000, 0.140000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 700 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);  
            }  
        }
        /// <summary>
        /// The last color of this group with a zero fourth value: 0.45 and 0.2 in the middle
        /// positions.
        /// </summary>
        public static PDFPantoneColor PANTONE701  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.450000, 0.200000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 701 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);        
              
           }  
        }
        /// <summary>
        /// The first color from PANTONE698 on whose fourth value is above zero (0.05); it rises to
        /// 0.29 by PANTONE704.
        /// </summary>
        public static PDFPantoneColor PANTONE702  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.690000, 0.340000, 0.050000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 702 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);
        }  }
        /// <summary>
        /// At full tint: 0, 0.83, 0.54, 0.16; the third value has grown from 0.34 at PANTONE702.
        /// </summary>
        public static PDFPantoneColor PANTONE703  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.830000, 0.540000, 0.160000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 703 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs); 
            }     
        }
        /// <summary>
        /// The darkest of the 698–704 run: the second value reaches 0.9 and the fourth 0.29.
        /// </summary>
        public static PDFPantoneColor PANTONE704  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.900000, 0.720000, 0.290000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 704 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs); 
            }
        }
        /// <summary>
        /// Another lighter group starts: 0.09 and 0.06 in the middle positions, zero in the fourth,
        /// rising through PANTONE711.
        /// </summary>
        public static PDFPantoneColor PANTONE705  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.090000, 0.060000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 705 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }  }
        /// <summary>
        /// The values roughly double from PANTONE705: 0.17 against 0.09 and 0.10 against 0.06.
        /// </summary>
        public static PDFPantoneColor PANTONE706  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.170000, 0.100000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 706 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
            }  
        }
        /// <summary>
        /// Second value 0.30, third value 0.14; the fourth stays zero throughout 705–710.
        /// </summary>
        public static PDFPantoneColor PANTONE707  
        {   
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.300000, 0.140000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 707 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }  }
        /// <summary>
        /// Full tint gives 0, 0.46, 0.22, 0.
        /// </summary>
        public static PDFPantoneColor PANTONE708  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.460000, 0.220000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 708 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
            }  
        }
        /// <summary>
        /// The second value climbs to 0.66 and the third to 0.38.
        /// </summary>
        public static PDFPantoneColor PANTONE709  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.660000, 0.380000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 709 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);  
            }    
        }
        /// <summary>
        /// The last of the 705–710 colors with a zero fourth value; the middle values are 0.79 and
        /// 0.58.
        /// </summary>
        public static PDFPantoneColor PANTONE710  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.790000, 0.580000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 710 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);  
            }    
        }
        /// <summary>
        /// The second value is 1.0, the top of the usual 0–1 component scale, so this entry is as
        /// high as a value can go; the fourth value is 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE711  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                // Worked trace: a full tint of 1 yields 0, 1.0, 0.8, 0.02 through the Type 2 rule.
                t.C1 = new Double[] {0.000000, 1.000000, 0.800000, 0.020000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 711 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
            }     
        }
        /// <summary>
        /// Here the third value (0.31) is larger than the second (0.14), the reverse of the groups
        /// above; this holds through PANTONE718.
        /// </summary>
        public static PDFPantoneColor PANTONE712  
        {  			
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.140000, 0.310000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 712 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
            }    
        }
        /// <summary>
        /// At full tint: 0, 0.19, 0.41, 0.
        /// </summary>
        public static PDFPantoneColor PANTONE713  
        {  
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.190000, 0.410000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 713 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);        
        }    }
        /// <summary>
        /// Both middle values rise: 0.27 and 0.55.
        /// </summary>
        public static PDFPantoneColor PANTONE714  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.270000, 0.550000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 714 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
            }     
        }
        /// <summary>
        /// Third value 0.71; the fourth value is still zero.
        /// </summary>
        public static PDFPantoneColor PANTONE715  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.360000, 0.710000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 715 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// The third value reaches 0.91, the highest in this group with a zero fourth value.
        /// </summary>
        public static PDFPantoneColor PANTONE716  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.450000, 0.910000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 716 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }
        }
        /// <summary>
        /// The third value reaches its limit of 1.0, and the fourth value turns nonzero at 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE717  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.530000, 1.000000, 0.020000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 717 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
            }
            }
        /// <summary>
        /// Same third value of 1.0 as PANTONE717, but with a higher second value (0.56) and fourth
        /// value (0.08).
        /// </summary>
        public static PDFPantoneColor PANTONE718  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.560000, 1.000000, 0.080000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 718 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);
                
        }              
          }
        /// <summary>
        /// A new group with the third value above the second again: 0.10 and 0.25, with zero in the
        /// fourth.
        /// </summary>
        public static PDFPantoneColor PANTONE719  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.100000, 0.250000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 719 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
             }
         }
        /// <summary>
        /// The fourth value becomes 0.01 here and grows in each following color through PANTONE725.
        /// </summary>
        public static PDFPantoneColor PANTONE720  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.150000, 0.360000, 0.010000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 720 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }    }
        /// <summary>
        /// At full tint: 0, 0.24, 0.52, 0.03.
        /// </summary>
        public static PDFPantoneColor PANTONE721  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.240000, 0.520000, 0.030000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 721 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }   }
        /// <summary>
        /// Third value 0.76, fourth value 0.09.
        /// </summary>
        public static PDFPantoneColor PANTONE722  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.360000, 0.760000, 0.090000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 722 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }  }
        /// <summary>
        /// Third value 0.97, just under the 1.0 that the next two colors use.
        /// </summary>
        public static PDFPantoneColor PANTONE723  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.430000, 0.970000, 0.170000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 723 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
        }    }
        /// <summary>
        /// The third value is 1.0; only the second (0.51) and fourth (0.36) values tell it apart
        /// from its neighbours.
        /// </summary>
        public static PDFPantoneColor PANTONE724  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.510000, 1.000000, 0.360000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 724 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }    }
        /// <summary>
        /// Differs from PANTONE724 in the second value (0.53 against 0.51) and the fourth (0.48
        /// against 0.36).
        /// </summary>
        public static PDFPantoneColor PANTONE725  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.530000, 1.000000, 0.480000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 725 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
                }      
        
        }
        /// <summary>
        /// A new group in which all three of the last values are nonzero from the start: 0.08,
        /// 0.23, 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE726  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.080000, 0.230000, 0.020000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 726 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }    }
        /// <summary>
        /// Each nonzero value rises from PANTONE726: 0.15, 0.34, 0.05.
        /// </summary>
        public static PDFPantoneColor PANTONE727  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.150000, 0.340000, 0.050000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 727 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }   }
        /// <summary>
        /// At full tint: 0, 0.21, 0.48, 0.10.
        /// </summary>
        public static PDFPantoneColor PANTONE728  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.210000, 0.480000, 0.100000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 728 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }     }
        /// <summary>
        /// Third value 0.62, fourth value 0.18.
        /// </summary>
        public static PDFPantoneColor PANTONE729  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.310000, 0.620000, 0.180000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 729 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// Third value 0.78, fourth value 0.29.
        /// </summary>
        public static PDFPantoneColor PANTONE730  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.380000, 0.780000, 0.290000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 730 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// The third value reaches 1.0; the fourth value jumps to 0.54.
        /// </summary>
        public static PDFPantoneColor PANTONE731  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.520000, 1.000000, 0.540000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 731 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// The darkest of the 726–732 group: 0.55, 1.0, and a fourth value of 0.64.
        /// </summary>
        public static PDFPantoneColor PANTONE732  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.550000, 1.000000, 0.640000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 732 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }     }
        /// <summary>
        /// The property name joins the digits (PANTONE7401), while the Colorant string keeps the
        /// space: "PANTONE 7401 C".
        /// </summary>
        public static PDFPantoneColor PANTONE7401  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                // The smallest second value in this range, 0.04, with a third value of 0.18 and
                // zero in the fourth.
                t.C1 = new Double[] {0.000000, 0.040000, 0.180000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7401 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);         
                
             }
         }
        
        /// <summary>
        /// Third value 0.30, second value 0.06.
        /// </summary>
        public static PDFPantoneColor PANTONE7402  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.060000, 0.300000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7402 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }    }
        /// <summary>
        /// At full tint: 0, 0.10, 0.50, 0.
        /// </summary>
        public static PDFPantoneColor PANTONE7403  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.100000, 0.500000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7403 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }   }
        /// <summary>
        /// The second value falls back to 0.09 from PANTONE7403's 0.10 while the third jumps to
        /// 0.79, so the values here do not rise steadily with the number.
        /// </summary>
        public static PDFPantoneColor PANTONE7404  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.090000, 0.790000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7404 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }   }
        /// <summary>
        /// Third value 0.99, just below the 1.0 used in the next color.
        /// </summary>
        public static PDFPantoneColor PANTONE7405  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.100000, 0.990000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7405 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }  }
        /// <summary>
        /// Full tint gives 0, 0.18, 1.0, 0.
        /// </summary>
        public static PDFPantoneColor PANTONE7406  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.180000, 1.000000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7406 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);         
        }     }
        /// <summary>
        /// The third value drops to 0.85 and the fourth becomes 0.11, the only nonzero fourth value
        /// among 7401–7411.
        /// </summary>
        public static PDFPantoneColor PANTONE7407  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.220000, 0.850000, 0.110000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7407 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);      
        }    }
        /// <summary>
        /// Third value 0.95 with a zero fourth value; second value 0.25.
        /// </summary>
        public static PDFPantoneColor PANTONE7408  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.250000, 0.950000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7408 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
        }  }
        /// <summary>
        /// Shares the third value 0.95 with PANTONE7408 and differs only in the second value, 0.30
        /// against 0.25.
        /// </summary>
        public static PDFPantoneColor PANTONE7409  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.300000, 0.950000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7409 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// Same second value (0.30) as PANTONE7409 but a lower third value, 0.55.
        /// </summary>
        public static PDFPantoneColor PANTONE7410  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.300000, 0.550000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7410 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
        }    }
        /// <summary>
        /// At full tint: 0, 0.35, 0.69, 0.
        /// </summary>
        public static PDFPantoneColor PANTONE7411  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.350000, 0.690000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7411 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
        }    }
        /// <summary>
        /// The third value is 1.0 again, with a fourth value of 0.07.
        /// </summary>
        public static PDFPantoneColor PANTONE7412  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.420000, 1.000000, 0.070000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7412 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);
        }     }
        /// <summary>
        /// The second value rises to 0.53 while the fourth falls to 0.04, compared with
        /// PANTONE7412.
        /// </summary>
        public static PDFPantoneColor PANTONE7413  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.530000, 1.000000, 0.040000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7413 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);  
        }     }
        /// <summary>
        /// The second value (0.46) is lower than PANTONE7413's and the fourth (0.11) higher, so
        /// neighbouring numbers do not order these values.
        /// </summary>
        public static PDFPantoneColor PANTONE7414  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.460000, 1.000000, 0.110000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7414 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);    
        }  }
        /// <summary>
        /// The second value (0.18) is larger than the third (0.15) here, unlike the colors just
        /// before it.
        /// </summary>
        public static PDFPantoneColor PANTONE7415  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.180000, 0.150000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7415 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);   
        }    }
        /// <summary>
        /// The second and third values are equal at 0.6, and the fourth is zero.
        /// </summary>
        public static PDFPantoneColor PANTONE7416  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                // Worked trace: a full tint of 1 yields 0, 0.6, 0.6, 0 through the Type 2 rule.
                t.C1 = new Double[] {0.000000, 0.600000, 0.600000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7416 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }   }
        /// <summary>
        /// Both middle values are 0.75, higher than PANTONE7416's 0.6.
        /// </summary>
        public static PDFPantoneColor PANTONE7417  
        { 
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.750000, 0.750000, 0.000000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7417 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }    }
        /// <summary>
        /// The last color in this range: 0.7, 0.6 and a fourth value of 0.05; the string "PANTONE
        /// 7418 C" is the name written into the color space.
        /// </summary>
        public static PDFPantoneColor PANTONE7418  
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new Double[] {0.000000, 0.700000, 0.600000, 0.050000}; 
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 7418 C";
                cs.TintTransform = t; 
                return new PDFPantoneColor(cs);     
        }

    }
    }
}
