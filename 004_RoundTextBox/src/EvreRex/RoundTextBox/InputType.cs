/*
 * Input kinds as plain enum values, numbered from zero in order, so All is 0.
 */
namespace EvreRex.RoundTextBox
{
    public enum InputType
    {
        All,
        NegativeWholeNumbers,
        PositiveWholeNumbers,
        WholeNumbers,
        DecimalOnly,
        Custom,
        /// <summary>
        /// Digits 0 to 9 only.
        /// </summary>
        NumericOnly
    }
}
