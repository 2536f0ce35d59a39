/*
 * Draws a row item's value as text inside the item bounds minus a margin, and edits it inline in a
 * RoundTextBox that the style creates and owns. SetEditControlAttributes pushes the font, fore
 * color, three box colors and margin onto the box. It runs at construction, on each font, fore
 * color or margin change, and again when the box's handle is created. The box colors have no
 * backing field and live only on the box, so the box must be assigned before they are read or set.
 * Enter or lost focus ends editing with Save and Escape with Discard, and each
 * ShouldSerialize/Reset pair gives the designer one property's default.
 */
namespace EvreRex.TouchList
{
  using System;
  using System.Drawing;
  using System.Drawing.Design;
  using System.ComponentModel;
  using System.ComponentModel.Design;
  using System.Windows.Forms;

  using EvreRex.RoundTextBox;
  using EvreRex.Common.Layout;
  using EvreRex.Common.TextRenderer;

  /// <summary>
  /// Text autoedit style based on RoundTextBox.
  /// </summary>
  public class AutoEditableItemStyleTextBox : AutoEditableItemStyle
  {
    #region Fields

    /// <summary>
    /// The style's own font; the Font setter disposes each font it replaces, and Dispose releases
    /// the last one only when the static DisposeFont flag is set.
    /// </summary>
    private Font m_Font;

    /// <summary>
    /// Optional converter turning the row data into the displayed text.
    /// </summary>
    public Converter<object, string> Converter;

    /// <summary>
    /// Template for the default 8-point regular generic sans-serif font; the constructor and
    /// ResetFont assign clones of it, and ShouldSerializeFont compares against it by size, style
    /// and name.
    /// </summary>
    private Font s_DefaultFont = new Font(FontFamily.GenericSansSerif, 8f, FontStyle.Regular);

    private Color m_ForeColor = SystemColors.ControlText;

    /// <summary>
    /// Set by Dispose; once true the Font getter throws ObjectDisposedException.
    /// </summary>
    private bool m_bDisposed = false;

    /// <summary>
    /// Static, so one value governs every instance of this class; when false, Dispose leaves the
    /// final font undisposed.
    /// </summary>
    private static bool s_bDisposeFont = true;

    #endregion Fields

    #region Properties

    /// <summary>
    /// Backed only by the edit box: the getter reads BackColorFocused and the setter writes both
    /// BackColor and BackColorFocused, so with no box the getter gives Color.Empty and the setter
    /// does nothing.
    /// </summary>
    public Color TextBoxBackColor
    {
      get
      {
        if (EditControl != null)
        {
          return (EditControl as RoundTextBox).BackColorFocused;
        }
        return Color.Empty;
      }

      set
      {
        if (EditControl != null && (EditControl is RoundTextBox))
        {
          EditControl.BackColor = value;
          (EditControl as RoundTextBox).BackColorFocused = value;
        }
      }
    }

    /// <summary>
    /// Compared with white, the value InitializeColors gives every new style.
    /// </summary>
    protected virtual bool ShouldSerializeTextBoxBackColor()
    {
      return this.TextBoxBackColor != Color.White;
    }

    protected virtual void ResetTextBoxBackColor()
    {
      this.TextBoxBackColor = Color.White;
    }

    /// <summary>
    /// Same pattern as the back color: BorderColor and BorderColorFocused are written together, and
    /// the getter reads the focused one.
    /// </summary>
    public Color TextBoxBorderColor
    {
      get
      {
        if (EditControl != null)
        {
          return (EditControl as RoundTextBox).BorderColorFocused;
        }
        return Color.Empty;
      }

      set
      {
        if (EditControl != null && (EditControl is RoundTextBox))
        {
          (EditControl as RoundTextBox).BorderColor = value;
          (EditControl as RoundTextBox).BorderColorFocused = value;
        }
      }
    }

    protected virtual bool ShouldSerializeTextBoxBorderColor()
    {
      return this.TextBoxBorderColor != Color.Gray;
    }

    protected virtual void ResetTextBoxBorderColor()
    {
      this.TextBoxBorderColor = Color.Gray;
    }

    /// <summary>
    /// Stored only as the box's SelectionColor; InitializeColors sets it to gray.
    /// </summary>
    public Color TextBoxSelectionColor
    {
      get
      {
        if (EditControl != null)
        {
          return (EditControl as RoundTextBox).SelectionColor;
        }
        return Color.Empty;
      }

      set
      {
        if (EditControl != null && (EditControl is RoundTextBox))
        {
          (EditControl as RoundTextBox).SelectionColor = value;
        }
      }
    }

    protected virtual bool ShouldSerializeTextBoxSelectionColor()
    {
      return this.TextBoxSelectionColor != Color.Gray;
    }

    protected virtual void ResetTextBoxSelectionColor()
    {
      this.TextBoxSelectionColor = Color.Gray;
    }

    /// <summary>
    /// Default of 4 on every side, the value ShouldSerializeMargin and ResetMargin treat as the
    /// default.
    /// </summary>
    private Margins m_Margin = new Margins(4, 4, 4, 4);

    public Margins Margin
    {
      get
      {
        return m_Margin;
      }
      set
      {
        // The four sides are compared one by one, so assigning a Margins with the same values,
        // e.g. 4,4,4,4 over the default, neither updates the box nor raises PropertyChanged.
        if (this.Margin.Bottom != value.Bottom || this.Margin.Top != value.Top || this.Margin.Left != value.Left || this.Margin.Right != value.Right)
        {
          m_Margin = value;
          SetEditControlAttributes();
          OnPropertyChanged(new PropertyChangedEventArgs("Margin"));
        }
      }
    }

    protected virtual bool ShouldSerializeMargin()
    {
      return (this.Margin.Bottom != 4 || this.Margin.Top != 4 || this.Margin.Left != 4 || this.Margin.Right != 4);
    }

    protected virtual void ResetMargin()
    {
      this.Margin.Top = 4;
      this.Margin.Bottom = 4;
      this.Margin.Left = 4;
      this.Margin.Right = 4;
    }

    #endregion Properties

    #region Properties Overrides

    /// <summary>
    /// Only a RoundTextBox is accepted; any other control, and null, throws ArgumentException,
    /// which keeps the RoundTextBox casts in the color properties and SetEditControlAttributes
    /// valid.
    /// </summary>
    public override Control EditControl
    {
      get
      {
        return base.EditControl;
      }
      set
      {
        if (value is RoundTextBox)
        {
          base.EditControl = value;
        }
        else
        {
          throw new ArgumentException("EditControl must be of type RoundTextBox");
        }
      }
    }

    public override object EditData
    {
      get
      {
        // Always the box's current text, so EditData reads back as a string whatever type was
        // written.
        return this.EditControl.Text;
      }
      set
      {
        // Any value is shown as its text, and null as an empty box, so no text from an earlier
        // edit is left in place.
        this.EditControl.Text = Convert.ToString(value);
      }
    }

    #endregion Properties Overrides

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
        // Assigning the same instance does nothing; any other value, null included, first disposes
        // the old font, so the style takes ownership of each font it is given.
        if (m_Font != value)
        {
          if (m_Font != null)
          {
            m_Font.Dispose();
          }

          m_Font = value;
          SetEditControlAttributes();
          OnPropertyChanged(new PropertyChangedEventArgs("Font"));
        }
      }
    }

    protected virtual bool ShouldSerializeFont()
    {
      return
          (Font.Size != s_DefaultFont.Size ||
          Font.Style != s_DefaultFont.Style ||
          Font.Name != s_DefaultFont.Name);
    }

    protected virtual void ResetFont()
    {
      // A clone is assigned so that a later font change can dispose it without disposing the
      // template.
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
        // An unchanged color skips both the push to the box and the event.
        if (m_ForeColor != value)
        {
          m_ForeColor = value;
          SetEditControlAttributes();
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
        // Raises PropertyChanged on every assignment, even of the same value; the flag is read
        // only by DrawText and is not pushed to the box.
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

    /// <summary>
    /// Empty means no format. A non-empty value is applied once in Draw: to the data, or to the
    /// text when the data is a string or goes through the Converter.
    /// </summary>
    private string m_sFormatString = string.Empty;

    public string FormatString
    {
      get
      {
        return m_sFormatString;
      }
      set
      {
        // No event is raised and nothing is pushed to the box; Draw reads the value on the next
        // paint.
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

    #region GetTextBounds()

    /// <summary>
    /// The item bounds reduced by the margins.
    /// </summary>
    private Rectangle GetTextBounds()
    {
      // Example: Bounds (10, 20, 100, 30) with margins of 4 gives (14, 23, 92, 23); the top edge
      // sits one pixel above the top margin while the bottom edge stays at 50 - 4 = 46.
      return new Rectangle(
          this.Bounds.X + this.Margin.Left,
          this.Bounds.Y + this.Margin.Top - 1,
          this.Bounds.Width - this.Margin.Left - this.Margin.Right,
          this.Bounds.Height - this.Margin.Top - this.Margin.Bottom + 1);
    }

    #endregion GetTextBounds()

    #region SetEditControlAttributes()

    /// <summary>
    /// Fill TextBox with appropriate attributes from the TouchList
    /// </summary>
    private void SetEditControlAttributes()
    {
      // Requires a box; every caller runs after EditControl has been assigned.
      RoundTextBox edit = EditControl as RoundTextBox;

      edit.Font = this.Font;
      edit.ForeColor = this.ForeColor;

      edit.BackColor = this.TextBoxBackColor;
      edit.BackColorFocused = this.TextBoxBackColor;

      edit.BorderColor = this.TextBoxBorderColor;
      edit.BorderColorFocused = this.TextBoxBorderColor;

      edit.SelectionColor = this.TextBoxSelectionColor;

      // Radius is forced to zero on every call, so any radius set directly on the box is
      // overwritten.
      edit.Radius = 0;

      // Passes a new Margins built from this style's margin rather than the style's own object.
      edit.Margins = new Margins(this.Margin);
    }

    #endregion SetEditControlAttributes()

    public AutoEditableItemStyleTextBox()
    {
      // The font goes straight to the field because the Font setter would call
      // SetEditControlAttributes before any box exists.
      m_Font = (Font)s_DefaultFont.Clone();
      this.Alignment = Alignment.MiddleLeft;
      // The box must exist before InitializeColors, whose color setters do nothing without it.
      EditControl = new RoundTextBox();
      InitializeColors();
      SetEditControlAttributes();
      // Handlers are attached once per style; Dispose detaches the same three.
      AssignEditControlHandlers(EditControl as RoundTextBox);
    }

    public AutoEditableItemStyleTextBox(AutoEditableItemStyleTextBox original)
      : base(original)
    {
      // Created before the properties are copied so the color setters below have a box to write
      // into; the original's box is not reused.
      EditControl = new RoundTextBox();
      // Goes through the setter, which also pushes the current values to the new box.
      this.Font = (Font)original.Font.Clone();
      this.ForeColor = original.ForeColor;
      this.FormatString = original.FormatString;
      this.Margin = original.Margin;
      this.TextBoxBackColor = original.TextBoxBackColor;
      this.TextBoxBorderColor = original.TextBoxBorderColor;
      this.TextBoxSelectionColor = original.TextBoxSelectionColor;
      this.TextWrapEnabled = original.TextWrapEnabled;
     
      // Reapplies every value to the box once all properties have been copied.
      SetEditControlAttributes();
      AssignEditControlHandlers(EditControl as RoundTextBox);
    }

    #region AssignEditControlHandlers()
    /// <summary>
    /// The parameter hides the EditControl property; it is the box whose events are wired.
    /// </summary>
    private void AssignEditControlHandlers(RoundTextBox EditControl)
    {
      EditControl.KeyDown += new KeyEventHandler(EditControl_KeyDown);
      EditControl.LostFocus += new EventHandler(EditControl_LostFocus);
      EditControl.HandleCreated += new EventHandler(EditControl_HandleCreated);
    }

    #region EditControl_HandleCreated

    /// <summary>
    /// On the edited control handle created - refill it with additional attributes from the TouchList.
    /// </summary>
    void EditControl_HandleCreated(object sender, EventArgs e)
    {
      // Reapplies all style values each time the box's window handle is created.
      SetEditControlAttributes();
    }

    #endregion EditControl_HandleCreated

    #region EditControl_LostFocus

    /// <summary>
    /// When the edited control lost focus - finish editing and save changes.
    /// </summary>
    void EditControl_LostFocus(object sender, EventArgs e)
    {
      // Any loss of focus ends editing with Save.
      base.OnEditingFinished(new EditingEventArgs(EditingFinishedType.Save));
    }

    #endregion EditControl_LostFocus

    #endregion AssignEditControlHandlers()

    #region EditControl_KeyDown

    /// <summary>
    /// Finish editing on the "Enter" or "Escape".
    /// </summary>
    void EditControl_KeyDown(object sender, KeyEventArgs e)
    {
      // Keys other than Enter and Escape are left to the box.
      if (e.KeyCode == Keys.Enter)
      {
        base.OnEditingFinished(new EditingEventArgs(EditingFinishedType.Save));
      }
      else if (e.KeyCode == Keys.Escape)
      {
        base.OnEditingFinished(new EditingEventArgs(EditingFinishedType.Discard));
      }
    }

    #endregion EditControl_KeyDown

    /// <summary>
    /// MiddleLeft is the alignment the default constructor sets.
    /// </summary>
    protected override bool ShouldSerializeAlignment()
    {
      return (this.Alignment != Alignment.MiddleLeft);
    }

    protected override void ResetAlignment()
    {
      this.Alignment = Alignment.MiddleLeft;
    }

    #region DrawInDesigner()
    /// <summary>
    /// Draws the item style in the designer.
    /// </summary>
    /// <param name="gr">Graphics for drawing on.</param>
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
      // The background is filled first so the text lies on top; it stays filled even when a format
      // error ends Draw early.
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
              sText = rowItem.Data as string;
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
              // Example: FormatString "{0:F2}" with 3.14159 gives "3.14", with the current
              // culture's decimal separator.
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
          // Example: FormatString "[{0}]" with data "abc" gives "[abc]"; a Converter's result and
          // the Name are wrapped the same way, and a format such as "{1}" throws FormatException
          // and ends Draw with no text.
          sText = string.Format(FormatString, sText);
        }
        catch (FormatException)
        {
          // do not show this string if the format is wrong
          return;
        }

      DrawText(gr, sText, offset);

      // The base drawing runs last, over the text, and is skipped whenever a format error returned
      // above.
      base.Draw(gr, rowItem, offset, pressed);
    }
    #endregion Draw()

    #region DrawText

    /// <summary>
    /// Draws a text inside the item bounds reduced by the margins.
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

      // The margins shrink the text area here through GetTextBounds.
      Rectangle textBounds = GetTextBounds();

      // The StringFormat is disposed when the block ends.
      using (StringFormat sformat = GetStringFormatFromAlignment())
      {
        if (this.TextWrapEnabled)
        {
          // text wrap algorithm
          TextWrapper.DrawText(
              e,
              new Rectangle(
                  textBounds.X + offset.X, textBounds.Y + offset.Y,
                  textBounds.Width, textBounds.Height),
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
                  textBounds.X + offset.X, textBounds.Y + offset.Y,
                  textBounds.Width, textBounds.Height),
              sformat);
        }
      }
    }

    #endregion DrawText

    #region InitializeColors()
    /// <summary>
    /// Needs EditControl set, because these resets write white, gray and gray straight onto the
    /// box.
    /// </summary>
    private void InitializeColors()
    {
      this.ResetTextBoxBackColor();
      this.ResetTextBoxBorderColor();
      this.ResetTextBoxSelectionColor();
    }
    #endregion InitializeColors()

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
      // The copy constructor gives the clone its own box and its own font clone.
      return new AutoEditableItemStyleTextBox(this);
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
      // Only the first call releases the font and detaches handlers; the flag and the base call
      // run on every call.
      if (!(this.m_bDisposed))
      {
        if (bDisposing)
        {
          // The Font setter disposes replaced fonts whatever this flag says; only the final font
          // depends on it.
          if ((m_Font != null) && (s_bDisposeFont == true))
          {
            m_Font.Dispose();
            m_Font = null;
          }

          if (EditControl is RoundTextBox)
          {
            RoundTextBox edit = (RoundTextBox)EditControl;

            // Removing a new delegate instance works because delegates compare equal by target and
            // method.
            edit.KeyDown -= new KeyEventHandler(EditControl_KeyDown);
            edit.LostFocus -= new EventHandler(EditControl_LostFocus);
            edit.HandleCreated -= new EventHandler(EditControl_HandleCreated);
          }
        }
      }
      this.m_bDisposed = true;

      base.Dispose(bDisposing);
    }
    #endregion  Dispose()
  }
}
