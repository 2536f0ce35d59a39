/*
 * Lists the button sets a message box offers and its color themes; Custom is an alias sharing
 * _Custom's value, 4.
 */
namespace EvreRex.MessageBox
{
    #region Enums
    public enum MessageBoxButtons
    {
        Dismiss,
        OK,
        OKCancel,
        YesNo,
        AbortRetryIgnore,
        YesNoCancel,
        RetryCancel
    }
    public enum Theme
    {
        _Default,
        Gray,
        LightBlue,
        DarkRed,
        _Custom,
        Custom = _Custom
    }
    #endregion Enums
}
