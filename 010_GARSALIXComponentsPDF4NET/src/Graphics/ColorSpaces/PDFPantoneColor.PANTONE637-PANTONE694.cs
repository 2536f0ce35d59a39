/*
 * Provides a run of static read-only properties, each of which builds and returns a separation
 * color for one named colorant. Every getter creates a PDFType2Function whose C1 array holds four
 * output values. It makes that function the tint transform of a new PDFSeparationColorSpace, sets
 * the colorant string, and wraps the space in the color object. Nothing is cached or shared, so
 * every read allocates a fresh color, color space, function and array, and no call order is
 * needed. Under the PDF Type 2 function rule, the C1 values are exactly the outputs at full tint.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    using GARSALIX.Components.PDF4NET.Functions;
    using System.Runtime.CompilerServices;

    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// The getter runs on every access, so two reads of this property give distinct objects.
        /// Comparing them by reference is false, and changing one color's function leaves the other
        /// unchanged. A Type 2 function evaluates C0 + x^N × (C1 − C0). At tint x = 1.0 that is C1
        /// itself whatever N is, so here the transform yields 0.55…, 0.0, 0.09…, 0.0.
        /// </summary>
        public static PDFPantoneColor PANTONE637
        {
            get
            {
                // Every getter in this file passes true to this constructor. New colors meant to
                // behave like these should pass the same flag.
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.550000011920929, 0.0, 0.09000000357627869, 0.0 }
                };
                // The colorant string is the name the separation space gives its colorant. Its
                // digits match the property name, so each property hands back the colorant it is
                // named for; a new entry must keep the two in step.
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 637 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// Built the same way as the previous property; only the colorant digits and the four C1
        /// values differ. At full tint the outputs are 0.83…, 0.0, 0.10…, 0.0.
        /// </summary>
        public static PDFPantoneColor PANTONE638
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.8299999833106995, 0.0, 0.10000000149011612, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 638 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// Here the third and fourth C1 entries are equal (0.05…), with 1.0 in the first slot. At
        /// full tint the transform returns 1.0, 0.0, 0.05…, 0.05….
        /// </summary>
        public static PDFPantoneColor PANTONE639
        {
            get
            {
                // The function is built inline in the initializer rather than through a local
                // variable. Both forms create the same objects in the same way, so either style
                // works when entries are edited or added.
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 639 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.0, 0.05000000074505806, 0.05000000074505806 } }
                });
            }
        }

        /// <summary>
        /// From this property through the one numbered 690, every C1 array has 0.0 in its third
        /// position. Only the first three and the last four properties in this file set that slot.
        /// </summary>
        public static PDFPantoneColor PANTONE640
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 1.0, 0.0, 0.0, 0.2199999988079071 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 640 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// Every C1 entry in this file lies between 0.0 and 1.0 inclusive; here the first is at the
        /// top value 1.0 and the fourth is 0.30…. New entries should stay in that range to match
        /// the rest.
        /// </summary>
        public static PDFPantoneColor PANTONE641
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 641 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.03999999910593033, 0.0, 0.30000001192092896 } }
                });
            }
        }

        /// <summary>
        /// From here through the property numbered 648, the first, second and fourth C1 values
        /// never decrease. The first goes 0.16…, 0.25, 0.42…, 0.55…, 0.65…, 1.0, 1.0, and the
        /// fourth goes 0.02… up to 0.52…. Each value is its own literal, so editing one color never
        /// shifts its neighbours.
        /// </summary>
        public static PDFPantoneColor PANTONE642
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 642 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.1599999964237213, 0.03999999910593033, 0.0, 0.019999999552965164 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE643
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 643 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.25, 0.07000000029802322, 0.0, 0.03999999910593033 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE644
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 644 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.41999998688697815, 0.15000000596046448, 0.0, 0.05999999865889549 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE645
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 645 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.550000011920929, 0.23999999463558197, 0.0, 0.09000000357627869 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE646
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 646 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.6499999761581421, 0.30000001192092896, 0.0, 0.10999999940395355 } }
                });
            }
        }

        /// <summary>
        /// The first output reaches 1.0 here and stays there for the next property, while the
        /// second and fourth keep rising: 0.56… and 0.23… here, 0.62… and 0.52… next.
        /// </summary>
        public static PDFPantoneColor PANTONE647
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 647 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.5600000023841858, 0.0, 0.23000000417232513 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE648
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 648 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.6200000047683716, 0.0, 0.5199999809265137 } }
                });
            }
        }

        /// <summary>
        /// A second climbing run starts here and ends at the property numbered 655. The first C1
        /// value goes 0.10…, 0.24…, 0.38…, 0.5, then 1.0 three times, and the second and fourth
        /// also never decrease.
        /// </summary>
        public static PDFPantoneColor PANTONE649
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 649 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.10000000149011612, 0.03999999910593033, 0.0, 0.009999999776482582 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE650
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 650 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.23999999463558197, 0.09000000357627869, 0.0, 0.019999999552965164 } }
                });
            }
        }

        /// <summary>
        /// The local-variable style returns here. The function is fully set up, C1 included, before
        /// the color space that holds it is created.
        /// </summary>
        public static PDFPantoneColor PANTONE651
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.3799999952316284, 0.18000000715255737, 0.0, 0.05999999865889549 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 651 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// A worked case: at full tint this transform returns exactly 0.5, 0.25, 0.0 and 0.10…, the
        /// four C1 literals in order.
        /// </summary>
        public static PDFPantoneColor PANTONE652
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.5, 0.25, 0.0, 0.10000000149011612 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 652 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE653
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 653 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.6200000047683716, 0.0, 0.20000000298023224 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE654
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 654 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.6700000166893005, 0.0, 0.3799999952316284 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE655
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 655 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.6800000071525574, 0.0, 0.5199999809265137 } }
                });
            }
        }

        /// <summary>
        /// For this property and the next four, the fourth C1 value is 0.0 and only the first two
        /// carry weight. They run from 0.14…, 0.03… here to 0.90…, 0.57… at the property numbered
        /// 660.
        /// </summary>
        public static PDFPantoneColor PANTONE656
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 656 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.14000000059604645, 0.029999999329447746, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE657
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 657 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.23999999463558197, 0.07000000029802322, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE658
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 658 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.30000001192092896, 0.15000000596046448, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE659
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 659 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.550000011920929, 0.30000001192092896, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE660
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 660 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.8999999761581421, 0.5699999928474426, 0.0, 0.0 } }
                });
            }
        }

        /// <summary>
        /// Both this property and the next put 1.0 in the first slot and 0.0 in the third. They
        /// differ mainly in the fourth value, 0.09… here and 0.18… next.
        /// </summary>
        public static PDFPantoneColor PANTONE661
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 1.0, 0.6899999976158142, 0.0, 0.09000000357627869 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 661 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE662
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 662 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 1.0, 0.7099999785423279, 0.0, 0.18000000715255737 } }
                });
            }
        }

        /// <summary>
        /// From here through the property numbered 669, the first two C1 values stay close to each
        /// other. They go from 0.07…, 0.06… here up to 0.76…, 0.78… at 669, while the fourth grows
        /// from 0.0 to 0.47….
        /// </summary>
        public static PDFPantoneColor PANTONE663
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.07000000029802322, 0.05999999865889549, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 663 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE664
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 664 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.10999999940395355, 0.09000000357627869, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE665
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.20000000298023224, 0.17000000178813934, 0.0, 0.019999999552965164 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 665 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE666
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 666 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.3100000023841858, 0.30000001192092896, 0.0, 0.07000000029802322 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE667
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 667 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.5199999809265137, 0.49000000953674316, 0.0, 0.14000000059604645 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE668
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.6499999761581421, 0.6399999856948853, 0.0, 0.30000001192092896 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 668 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE669
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.7599999904632568, 0.7799999713897705, 0.0, 0.4699999988079071 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 669 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// Only the second C1 entry is nonzero here, yet the array still holds four values. In a
        /// Type 2 function the length of C1 sets the number of outputs, so dropping the trailing
        /// zeros would change the output count rather than just the color.
        /// </summary>
        public static PDFPantoneColor PANTONE670
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 670 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.0, 0.12999999523162842, 0.0, 0.0 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE671
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.009999999776482582, 0.20000000298023224, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 671 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE672
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.029999999329447746, 0.3400000035762787, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 672 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE673
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.05999999865889549, 0.49000000953674316, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 673 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE674
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.09000000357627869, 0.6700000166893005, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 674 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// The second C1 value is at its top of 1.0 here and again in the next property. The first
        /// two slots swap roles against the earlier runs, with the second carrying most of the
        /// weight.
        /// </summary>
        public static PDFPantoneColor PANTONE675
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.17000000178813934, 1.0, 0.0, 0.029999999329447746 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 675 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE676
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.05999999865889549, 1.0, 0.0, 0.2199999988079071 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 676 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// From here through the property numbered 683, the second C1 value rises from 0.13… to
        /// 1.0. The first stays at or below 0.25, the third at 0.0 and the fourth at or below
        /// 0.43….
        /// </summary>
        public static PDFPantoneColor PANTONE677
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.019999999552965164, 0.12999999523162842, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 677 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE678
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.029999999329447746, 0.20999999344348907, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 678 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE679
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.05000000074505806, 0.27000001072883606, 0.0, 0.0 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 679 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE680
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 680 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.10000000149011612, 0.4300000071525574, 0.0, 0.019999999552965164 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE681
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.20999999344348907, 0.6100000143051147, 0.0, 0.03999999910593033 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 681 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE682
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.25, 0.7900000214576721, 0.0, 0.11999999731779099 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 682 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE683
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.10999999940395355, 1.0, 0.0, 0.4300000071525574 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 683 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// From here through the property numbered 690, the first C1 value is 0.0 except at 687,
        /// 688 and 689, where it is 0.02…, 0.05… and 0.07…. The second and fourth values grow along
        /// the run.
        /// </summary>
        public static PDFPantoneColor PANTONE684
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.0, 0.17000000178813934, 0.0, 0.019999999552965164 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 684 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE685
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.0, 0.25, 0.0, 0.029999999329447746 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 685 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE686
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.0, 0.30000001192092896, 0.0, 0.05000000074505806 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 686 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE687
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.019999999552965164, 0.4399999976158142, 0.0, 0.11999999731779099 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 687 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE688
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 688 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.05000000074505806, 0.5699999928474426, 0.0, 0.1899999976158142 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE689
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.07000000029802322, 0.7699999809265137, 0.0, 0.3400000035762787 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 689 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// At full tint this gives 0.0, 0.97…, 0.0, 0.59…. This is the last property in the file
        /// with 0.0 in the third slot.
        /// </summary>
        public static PDFPantoneColor PANTONE690
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 690 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.0, 0.9700000286102295, 0.0, 0.5899999737739563 } }
                });
            }
        }

        /// <summary>
        /// In this property and the three after it, the first C1 value is 0.0 and the third is
        /// nonzero again. The second, third and fourth values never decrease from here to the
        /// property numbered 694.
        /// </summary>
        public static PDFPantoneColor PANTONE691
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 691 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.0, 0.15000000596046448, 0.07999999821186066, 0.009999999776482582 } }
                });
            }
        }

        public static PDFPantoneColor PANTONE692
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.0, 0.23000000417232513, 0.10000000149011612, 0.019999999552965164 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 692 C",
                    TintTransform = function
                });
            }
        }

        public static PDFPantoneColor PANTONE693
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true) {
                    C1 = new double[] { 0.0, 0.30000001192092896, 0.11999999731779099, 0.05999999865889549 }
                };
                return new PDFPantoneColor(new PDFSeparationColorSpace { 
                    Colorant = "PANTONE 693 C",
                    TintTransform = function
                });
            }
        }

        /// <summary>
        /// The last property in the file, built like the rest. At full tint the outputs are 0.0,
        /// 0.36…, 0.21…, 0.10….
        /// </summary>
        public static PDFPantoneColor PANTONE694
        {
            get
            {
                return new PDFPantoneColor(new PDFSeparationColorSpace {
                    Colorant = "PANTONE 694 C",
                    TintTransform = new PDFType2Function(true) { C1 = new double[] { 0.0, 0.36000001430511475, 0.20999999344348907, 0.10000000149011612 } }
                });
            }
        }
    }
}
