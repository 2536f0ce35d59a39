/*
 * Draws a row item's value as text over the whole item bounds, using a font, fore color, wrap flag
 * and format string, in a style whose base holds a control for inline editing. Draw picks the text
 * from a converter, the data or the style's Name, and formats it at most once. It then hands the
 * text to DrawText, which wraps it through TextWrapper or draws a single clipped line. No value is
 * pushed to the edit control and no edit handlers are attached, and each ShouldSerialize/Reset
 * pair gives the designer one property's default.
 */
namespace EvreRex.TouchList
{
  using System;
  using System.Drawing;
  using System.Drawing.Design;
  using System.ComponentModel;
  using System.ComponentModel.Design;
  using System.Windows.Forms;

  using EvreRex.Common.Layout;
  using EvreRex.Common.TextRenderer;

  /// <summary>
  /// Provides rendering of string values supporting inline-edit.
  /// </summary>
  public class EditableItemStyleText : EditableItemStyle
  {
    #region Fields

    /// <summary>
    /// The style's own font; the setter disposes every font it replaces, and Dispose releases the
    /// last one when DisposeFont is set.
    /// </summary>
    private Font m_Font;

    private bool m_bDisposed = false;

    /// <summary>
    /// Optional converter turning the row data into the displayed text.
    /// </summary>
    public Converter<object, string> Converter;

    /// <summary>
    /// Template for the default 8-point regular generic sans-serif font; the constructor and
    /// ResetFont assign clones of it, and ShouldSerializeFont compares against it.
    /// </summary>
    private Font s_DefaultFont = new Font(FontFamily.GenericSansSerif, 8f, FontStyle.Regular);

    private Color m_ForeColor = SystemColors.ControlText;

    /// <summary>
    /// Static, so one value covers every instance of this class; it is a separate field from the
    /// flag of the edit-box style.
    /// </summary>
    private static bool s_bDisposeFont = true;

    #endregion Fields

    #region Font

    /// <summary>
    /// The font to use for text display in this item style.
    /// </summary>
    public Font Font
    {
      get
      {
        if (this.m_bDisposed)
        {
          throw new ObjectDisposedException("Touch List");
        }
        return this.m_Font;
      }
      set
      {
        // Assigning the same instance does nothing; any other value, null included, disposes the
        // old font first, so the style owns each font it is given.
        if (m_Font != value)
        {
          if (m_Font != null)
          {
            m_Font.Dispose();
          }

          m_Font = value;
          OnPropertyChanged(new PropertyChangedEventArgs("Font"));
        }
      }
    }

    protected virtual bool ShouldSerializeFont()
    {
      // Only size, style and name are compared with the template.
      return
          (Font.Size != s_DefaultFont.Size ||
          Font.Style != s_DefaultFont.Style ||
          Font.Name != s_DefaultFont.Name);
    }

    protected virtual void ResetFont()
    {
      // A clone is assigned so a later change can dispose it without touching the template.
      this.Font = (Font)s_DefaultFont.Clone();
    }

    #endregion Font

    #region ForeColor

    /// <summary>
    /// The fore color to use for text display in this item style.
    /// </summary>
    public Color ForeColor
    {
      get
      {
        return m_ForeColor;
      }
      set
      {
        // An unchanged color raises no event.
        if (m_ForeColor != value)
        {
          m_ForeColor = value;
          OnPropertyChanged(new PropertyChangedEventArgs("ForeColor"));
        }
      }
    }

    protected virtual bool ShouldSerializeForeColor()
    {
      return this.ForeColor != SystemColors.ControlText;
    }

    protected virtual void ResetForeColor()
    {
      this.ForeColor = SystemColors.ControlText;
    }

    #endregion ForeColor

    private bool m_bTextWrapEnabled = true;

    /// <summary>
    /// TextWrap enabled.
    /// </summary>
    public bool TextWrapEnabled
    {
      get
      {
        return m_bTextWrapEnabled;
      }
      set
      {
        // Raises PropertyChanged on every assignment, even of the same value; only DrawText reads
        // the flag.
        m_bTextWrapEnabled = value;
        OnPropertyChanged(new PropertyChangedEventArgs("TextWrapEnabled"));
      }
    }

    protected virtual bool ShouldSerializeTextWrapEnabled()
    {
      return
          !this.TextWrapEnabled;
    }

    protected virtual void ResetTextWrapEnabled()
    {
      this.TextWrapEnabled = true;
    }

    private string m_sFormatString = string.Empty;

    public string FormatString
    {
      get
      {
        return m_sFormatString;
      }
      set
      {
        // No event is raised; Draw reads the value on the next paint.
        m_sFormatString = value;
      }
    }

    protected virtual bool ShouldSerializeFormatString()
    {
      return !(string.Empty.Equals(this.FormatString));
    }

    protected virtual void ResetFormatString()
    {
      this.FormatString = string.Empty;
    }

    #region Constructors

    public EditableItemStyleText()
      : base()
    {
      // Each instance starts with its own clone of the template font.
      m_Font = (Font)s_DefaultFont.Clone();
    }

    public EditableItemStyleText(EditableItemStyleText original)
      : base(original)
    {
      this.Font = (Font)original.Font.Clone();
      this.ForeColor = original.ForeColor;
      this.FormatString = original.FormatString;
      TextWrapEnabled = original.TextWrapEnabled;

      if (EditControl is ICloneable)
      {
        EditControl = (Control)(EditControl as ICloneable).Clone();
      }

      // Copies the ItemStyle properties, including Bounds and Name, from the original.
      this.Alignment = original.Alignment;
      this.Anchor = original.Anchor;
      this.BackColor = original.BackColor;
      this.BorderColor = original.BorderColor;
      this.BorderDashStyle = original.BorderDashStyle;
      this.BorderVisible = original.BorderVisible;
      this.BorderWidth = original.BorderWidth;
      this.Bounds = original.Bounds;
      this.DisplayMember = original.DisplayMember;
      if (original.Font != null)
      {
        this.Font = (Font)original.Font.Clone();
      }
      this.ForeColor = original.ForeColor;
      this.FormatString = original.FormatString;
      this.Name = original.Name;
    }

    #endregion Constructors

    #region DrawInDesigner()
    /// <summary>
    /// This method if for drawing for the editor as a part of the formatted list manager.
    /// </summary>
    /// <param name="gr">Graphics for drawing on, the paddings must be taken in mind here.</param>
    /// <param name="anOffset">Offset point.</param>
    public override void DrawInDesigner(
      Graphics gr,
      Point anOffset)
    {
      base.DrawInDesigner(gr, anOffset);
      FillItemBackground(gr, anOffset);
      // In the designer the style's Name is drawn in place of row data.
      DrawText(gr, Name, anOffset);
    }
    #endregion DrawInDesigner()

    #region Draw()
    /// <summary>
    /// Painting the text.
    /// </summary>
    /// <param name="gr"></param>
    /// <param name="rowItem"></param>
    /// <param name="offset"></param>
    public override void Draw(Graphics gr, RowItem rowItem, Point offset, bool pressed)
    {
      // The background is filled first and stays filled even when a format error ends Draw early.
      FillItemBackground(gr, offset);

      // With no row item or no data the Name is drawn, and it still passes through FormatString
      // below.
      string sText = this.Name;
      bool bFormatted = false;

      if (rowItem != null && rowItem.Data != null)
      {
        // The converter call lies outside the try, so an exception it throws is not caught here.
        if (this.Converter != null)
          sText = Converter(rowItem.Data);
        else
        {
          try
          {
            // First: check for string
            if (rowItem.Data is string)
            {
              // String data is not formatted in this branch; the block after the branches formats
              // it.
              sText = rowItem.Data.ToString();
            }
            // Second: check for IFormatProvider
            else if (rowItem.Data is IFormatProvider && FormatString != null && FormatString != string.Empty)
            {
              // Data that is itself an IFormatProvider, such as a CultureInfo, serves as both the
              // provider and the only argument.
              sText = string.Format((IFormatProvider)(rowItem.Data), FormatString, rowItem.Data);
              bFormatted = true;
            }
            // Third: apply the format string
            else if (FormatString != null && FormatString != string.Empty)
            {
              // Example: FormatString "{0:D3}" with the integer 7 gives "007".
              sText = string.Format(FormatString, rowItem.Data);
              bFormatted = true;
            }
            // Otherwise pass as is
            else
            {
              sText = rowItem.Data.ToString();
            }
          }
          catch (FormatException)
          {
            // do not show this string if the format is wrong
            return;
          }
        }
      }

      // Applies the format string when the data was not already formatted above.
      if (!bFormatted && !string.IsNullOrEmpty(FormatString))
        try
        {
          // Example: FormatString "Item {0}" with data "abc" gives "Item abc"; a format referring
          // to a missing argument, such as "{1}", throws FormatException and ends Draw with no
          // text.
          sText = string.Format(FormatString, sText);
        }
        catch (FormatException)
        {
          // do not show this string if the format is wrong!!!
          return;
        }

      DrawText(gr, sText, offset);

      // The base drawing runs last and is skipped whenever a format error returned above.
      base.Draw(gr, rowItem, offset, pressed);
    }
    #endregion Draw()

    #region DrawText

    /// <summary>
    /// Draws a text in the specified rectangle with the given alignment, font and color
    /// </summary>
    /// <param name="e"></param>
    /// <param name="text"></param>
    /// <param name="offset"></param>
    internal void DrawText(Graphics e, string text, Point offset)
    {
      string s = text;

      // A missing font or empty text draws nothing.
      if (this.Font == null || s == null || s.Length == 0)
      {
        return;
      }

      // The StringFormat is disposed when the block ends.
      using (StringFormat sformat = GetStringFormatFromAlignment())
      {
        // The full Bounds moved by the row offset are used, with no margins: Bounds (10, 20, 100,
        // 30) with offset (0, 60) gives (10, 80, 100, 30).
        if (this.TextWrapEnabled)
        {
          // text wrap algorithm
          TextWrapper.DrawText(
              e,
              new Rectangle(
                  this.Bounds.X + offset.X, this.Bounds.Y + offset.Y,
                  this.Bounds.Width, this.Bounds.Height),
              s,
              this.Font,
              this.ForeColor,
              this.Alignment);
        }
        else
        {
          // NoWrap keeps the text on one line, and DrawString clips it to the layout rectangle.
          sformat.FormatFlags = StringFormatFlags.NoWrap;
          SolidBrush brushfg = PenBrushUtils.GetSolidBrush(this.ForeColor);
          e.DrawString(
              s,
              this.Font,
              brushfg,
              new Rectangle(
                  this.Bounds.X + offset.X, this.Bounds.Y + offset.Y,
                  this.Bounds.Width, this.Bounds.Height),
              sformat);
        }
      }
    }

    #endregion DrawText

    #region GetStringFromAlignment()
    private StringFormat GetStringFormatFromAlignment()
    {
      StringFormat sformat = new StringFormat();

      // Each of the nine values maps to a vertical LineAlignment and a horizontal Alignment: Near
      // for top or left, Center for middle or center, Far for bottom or right; any other value
      // keeps the StringFormat default of Near for both.
      switch (this.Alignment)
      {
        case Alignment.TopLeft:
          sformat.LineAlignment = StringAlignment.Near;
          sformat.Alignment = StringAlignment.Near;
          break;
        case Alignment.TopCenter:
          sformat.LineAlignment = StringAlignment.Near;
          sformat.Alignment = StringAlignment.Center;
          break;
        case Alignment.TopRight:
          sformat.LineAlignment = StringAlignment.Near;
          sformat.Alignment = StringAlignment.Far;
          break;
        case Alignment.MiddleLeft:
          sformat.LineAlignment = StringAlignment.Center;
          sformat.Alignment = StringAlignment.Near;
          break;
        case Alignment.MiddleCenter:
          sformat.LineAlignment = StringAlignment.Center;
          sformat.Alignment = StringAlignment.Center;
          break;
        case Alignment.MiddleRight:
          sformat.LineAlignment = StringAlignment.Center;
          sformat.Alignment = StringAlignment.Far;
          break;
        case Alignment.BottomLeft:
          sformat.LineAlignment = StringAlignment.Far;
          sformat.Alignment = StringAlignment.Near;
          break;
        case Alignment.BottomCenter:
          sformat.LineAlignment = StringAlignment.Far;
          sformat.Alignment = StringAlignment.Center;
          break;
        case Alignment.BottomRight:
          sformat.LineAlignment = StringAlignment.Far;
          sformat.Alignment = StringAlignment.Far;
          break;
      }
      // The caller owns and disposes the returned StringFormat.
      return sformat;
    }
    #endregion

    #region Clone()
    /// <summary>
    /// Create a clone of this item.
    /// </summary>
    public override object Clone()
    {
      // The copy constructor gives the clone its own font clone.
      return new EditableItemStyleText(this);
    }
    #endregion Clone()

    #region DisposeFont

    /// <summary>
    /// Gets or sets the value indicating weither the font is disposed.
    /// </summary>
    public static bool DisposeFont
    {
      get
      {
        return s_bDisposeFont;
      }
      set
      {
        s_bDisposeFont = value;
      }
    }

    #endregion DisposeFont

    #region  Dispose()

    protected override void Dispose(bool bDisposing)
    {
      // Only the first call releases the font; the flag and the base call run on every call.
      if (!(this.m_bDisposed))
      {
        if (bDisposing)
        {
          if ((m_Font != null) && (s_bDisposeFont == true))
          {
            m_Font.Dispose();
            m_Font = null;
          }
        }
      }
      // From here on the Font getter throws ObjectDisposedException.
      this.m_bDisposed = true;

      base.Dispose(bDisposing);
    }
    #endregion  Dispose()
  }
}
