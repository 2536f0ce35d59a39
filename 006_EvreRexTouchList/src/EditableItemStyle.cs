/*
 * Adds to ItemStyle a settable control for inline editing. The property is virtual so a derived
 * style can restrict which control it accepts, and both constructors only forward to the base.
 */
namespace EvreRex.TouchList
{
  using System.Windows.Forms;

  using EvreRex.Common.Layout;

  /// <summary>
  /// An item style supporting inline edition.
  /// </summary>
  public abstract class EditableItemStyle : ItemStyle
  {
    #region Fields

    private Control m_EditControl;

    #endregion Fields

    #region Properties

    public virtual Control EditControl
    {
      get
      {
        return m_EditControl;
      }
      set
      {
        m_EditControl = value;
      }
    }

    #endregion Properties

    #region Constructors

    public EditableItemStyle(EditableItemStyle original)
      : base(original)
    {
    }

    public EditableItemStyle()
      : base()
    {
    }
    #endregion Constructors
  }
}
