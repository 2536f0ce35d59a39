using System;
using System.Collections.Generic;

using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Threading;

using EvreRex.Common.Layout;
using EvreRex.Common.PlatformHelper;

namespace EvreRex.LineChart
{
  /// <summary>
  /// Base class of a chart axis.
  /// </summary>
   public abstract class Axis : INotifyPropertyChanged, IDisposable
  {
    /// <summary>
    /// Constructor
    /// </summary>
     public Axis()
    {
      Initialize();
    }
    /// <summary>
    /// Constructor
    /// </summary>
    internal Axis(ChartBase chartBase)
      : this()
    {
      SetChartBase(chartBase);
    }
    /// <summary>
    /// Constructor
    /// </summary>
    internal Axis(int x, int y, int size, ChartBase chartBase)
      : this(chartBase)
    {
      // This runs after Initialize and SetChartBase. Location and size only change state when they
      // differ from the field defaults, and each such change recalculates ticks.
      SetLocation(new Point(x, y));
      SetSize(size);
    }

    /// <summary>
    /// Sets the initial state of the axis.
    /// </summary>
    private void Initialize()
    {
      // This runs from the parameterless constructor, before SetChartBase in the chained
      // constructors. The drawing lock is therefore still null here, and GetChartBase() returns
      // null when the collections below are attached. PropertyChanged is switched on only as the
      // last step, so none of the setters called here raise the event.
      LimitLines = new LimitLineCollection();
      Regions = new RegionCollection();
      Font = new Font(j.ax(-1672790466), 7f, FontStyle.Regular);
      SetLabelFormat(new StringFormat(StringFormatFlags.NoWrap | StringFormatFlags.NoClip));
      RecalculateTicks(true);
      UpdateOriginalFont();
      bIsDisposed = false;
      // The backing fields start at 0 and false, so these two assignments differ from the stored
      // values and go through the full setters. For AutoMajorTickIntervals this recalculates ticks
      // with automatic intervals a second time.
      AutoMtiTriggerFactor = 10;
      AutoMajorTickIntervals = true;
      m_bShouldFirePropertyChanged = true;
    }

    #region Abstract members

    /// <summary>
    /// Gets or sets the minimal value of the axis.
    /// </summary>
    public abstract object MinValue
    {
      get;
      set;
    }

    /// <summary>
    /// Gets or sets the maximal value of the axis.
    /// </summary>
    public abstract object MaxValue
    {
      get;
      set;
    }

    /// <summary>
    /// Converts a value to a position on the axis.
    /// </summary>
    internal abstract int ValueToPosition(object value);

    /// <summary>
    /// Converts a position on the axis to a value.
    /// </summary>
    internal abstract object PositionToValue(int position);

    /// <summary>
    /// Gets the label text for a position on the axis.
    /// </summary>
    internal abstract string GetLabelText(int position);

    /// <summary>
    /// Formats a value of the axis.
    /// </summary>
    internal abstract string FormatValue(object value);

    /// <summary>
    /// Draws the axis line and ticks.
    /// </summary>
    internal abstract void DrawAxisCore(Graphics g);

    /// <summary>
    /// Draws the grid lines.
    /// </summary>
    internal abstract void DrawGridLinesCore(Graphics g);

    /// <summary>
    /// Draws the limit lines.
    /// </summary>
    internal abstract void DrawLimitLinesCore(Graphics g);

    /// <summary>
    /// Draws the regions.
    /// </summary>
    internal abstract void DrawRegionsCore(Graphics g);

    /// <summary>
    /// Draws the labels.
    /// </summary>
    internal abstract void DrawLabelsCore(Graphics g);

    /// <summary>
    /// Draws a marker at the given position.
    /// </summary>
    internal abstract void DrawMarkerCore(Graphics g, int position, Color foreColor, Color backColor);

    /// <summary>
    /// Draws the description.
    /// </summary>
    internal abstract void DrawDescriptionCore(Graphics g);

    /// <summary>
    /// Recalculates the tick marks.
    /// </summary>
    internal abstract void RecalculateTicks(bool bAutoIntervals);

    /// <summary>
    /// Scales the axis.
    /// </summary>
    internal abstract void ScaleAxis(int nValue);

    /// <summary>
    /// Sets the range of the axis.
    /// </summary>
    internal abstract void SetRange(object minValue, object maxValue);

    /// <summary>
    /// Resets the range of the axis.
    /// </summary>
    internal abstract void ResetRange();

    /// <summary>
    /// Adds two values of the axis.
    /// </summary>
    internal abstract object AddValues(object value1, object value2);

    /// <summary>
    /// Subtracts two values of the axis.
    /// </summary>
    internal abstract object SubtractValues(object value1, object value2);

    /// <summary>
    /// Calculates the major tick marks of the whole displayed range.
    /// </summary>
    internal abstract void CalculateMajorTicks();

    /// <summary>
    /// Returns the lower of two values of the axis.
    /// </summary>
    internal abstract object GetMinimum(object value1, object value2);

    /// <summary>
    /// Returns the higher of two values of the axis.
    /// </summary>
    internal abstract object GetMaximum(object value1, object value2);

    #endregion

    /// <summary>
    /// Auto set the value for <see cref="P:EvreRex.LineChart.Axis.MajorTickIntervals" />.
    /// </summary>
    /// <remarks>
    /// Property type: int
    /// </remarks>
    public int AutoMtiTriggerFactor
    {
      get { return m_AutoMtiTriggerFactor; }
      set
      {
        if (value != m_AutoMtiTriggerFactor)
        {
          // Every public setter follows this pattern. It compares first, so assigning the current
          // value takes no lock and raises no event. Otherwise it holds the drawing lock across
          // both the store and the PropertyChanged call. Handlers therefore run while the lock is
          // held, and another thread waiting on that lock waits until they return. Monitor locks
          // are re-entrant, so a handler on the same thread may set further properties. The lock
          // stays null until a LineChart is attached.
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);
          try
          {
            m_AutoMtiTriggerFactor = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790493)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }

          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.AutoMtiTriggerFactor" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeAutoMtiTriggerFactor()
    {
      // These ShouldSerialize and Reset pairs follow the Windows Forms designer naming convention
      // and are found by name. Renaming a property means renaming both methods. The default 10
      // must match Initialize and ResetAutoMtiTriggerFactor.
      return AutoMtiTriggerFactor != 10;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.AutoMtiTriggerFactor" /> to its default value.
    /// </summary>
    protected virtual void ResetAutoMtiTriggerFactor()
    {
      AutoMtiTriggerFactor = 10;
    }

    /// <summary>
    /// Determines whether to automatically calculate the value for
    /// <see cref="P:EvreRex.LineChart.Axis.MajorTickIntervals" /> or to use the setting from <see cref="P:EvreRex.LineChart.Axis.MajorTickIntervals" />.    /// </summary>
    /// <remarks>
    /// Property type: bool
    /// </remarks>
    public bool AutoMajorTickIntervals
    {
      get
      {
        return m_bAutoCalculateMajorTickInterval;
      }
      set
      {
        if (value != m_bAutoCalculateMajorTickInterval)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bAutoCalculateMajorTickInterval = value;
            // Only switching on recalculates. Switching off leaves the last computed ticks in place.
            if (true == m_bAutoCalculateMajorTickInterval)
              RecalculateTicks(true);
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790458)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.AutoMajorTickIntervals" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeAutoMajorTickIntervals()
    {
      // The field starts false, but Initialize sets it to true, so true is the default that
      // persistence compares against.
      return !AutoMajorTickIntervals;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.AutoMajorTickIntervals" /> to its default value.
    /// </summary>
    protected virtual void ResetAutoMajorTickIntervals()
    {
      AutoMajorTickIntervals = true;
    }

    /// <summary>
    /// Gets or sets if the axis is visible.
    /// </summary>
    /// <remarks>
    /// Property type: bool
    /// </remarks>
     public virtual bool Visible
    {
      get
      {
        return m_bVisible;
      }
      set
      {
        if (m_bVisible != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bVisible = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790405)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.Visible" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeVisible()
    {
      return !Visible;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.Visible" /> to its default value.
    /// </summary>
    protected virtual void ResetVisible()
    {
      Visible = true;
    }

    /// <summary>
    /// Gets or sets the description of the axis.
    /// </summary>
    /// <remarks>
    /// Property type: string
    /// </remarks>
     public virtual string Description
    {
      get
      {
        return m_sDescription;
      }
      set
      {
        if (m_sDescription != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_sDescription = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790419)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.Description" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeDescription()
    {
      // Only exactly string.Empty counts as the default.
      return Description != string.Empty;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.Description" /> to its default value.
    /// </summary>
    protected virtual void ResetDescription()
    {
      Description = string.Empty;
    }

    /// <summary>
    /// Gets or sets the axis color.
    /// </summary>
    /// <remarks>
    /// Property type: System.Drawing.Color
    /// </remarks>
     public virtual Color Color
    {
      get
      {
        return m_clrColor;
      }
      set
      {
        if (m_clrColor != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_clrColor = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790117)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.Color" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeColor()
    {
      // AxisAppearanceDefaults.Color is also the field initializer and the value used in
      // ResetColor. Keep all three in step.
      return Color != AxisAppearanceDefaults.Color;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.Color" /> to its default value.
    /// </summary>
    protected virtual void ResetColor()
    {
      Color = AxisAppearanceDefaults.Color;
    }

    /// <summary>
    /// Gets or sets the grid color.
    /// </summary>
    /// <remarks>
    /// Property type: System.Drawing.Color
    /// </remarks>
     public virtual Color GridColor
    {
      get
      {
        return m_clrGridColor;
      }
      set
      {
        if (m_clrGridColor != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_clrGridColor = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790129)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.GridColor" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeGridColor()
    {
      // AxisAppearanceDefaults.GridColor is also the field initializer and the value used in
      // ResetGridColor. Keep all three in step.
      return GridColor != AxisAppearanceDefaults.GridColor;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.GridColor" /> to its default value.
    /// </summary>
    protected virtual void ResetGridColor()
    {
      GridColor = AxisAppearanceDefaults.GridColor;
    }

    /// <summary>
    /// Determines whether to show grid lines.
    /// </summary>
    /// <remarks>
    /// Property type: bool
    /// </remarks>
     public virtual bool GridLinesVisible
    {
      get
      {
        return m_bGridLinesVisible;
      }
      set
      {
        if (m_bGridLinesVisible != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bGridLinesVisible = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790081)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if GridLinesVisible should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeGridLinesVisible()
    {
      return !GridLinesVisible;
    }

    /// <summary>
    /// Resets GridLinesVisible to its default value.
    /// </summary>
    protected virtual void ResetGridLinesVisible()
    {
      GridLinesVisible = true;
    }

    /// <summary>
    /// Gets or sets the font of the axis labels.
    /// </summary>
    /// <remarks>
    /// Property type: System.Drawing.Font
    /// </remarks>
     public virtual Font Font
    {
      get
      {
        return m_fntFont;
      }
      set
      {
        // The axis owns the assigned font. The previous font is disposed here, so a caller must
        // not keep using a font after replacing it.
        if (m_fntFont != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            // A null font is stored without touching the original font, which keeps its last value.
            if (null == value)
            {
              if (null != m_fntFont)
                m_fntFont.Dispose();
              m_fntFont = value;
              OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790058)));
            }
            else
            {
              if (null != m_fntFont)
                m_fntFont.Dispose();
              m_fntFont = value;
              UpdateOriginalFont();
              OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790058)));
            }
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }

          return;

        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.Font" /> should be persisted. It is not
    /// persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeFont()
    {
      var font = Font;
      // This uses the same j.ax argument as Initialize and ResetFont, so the default name, size
      // and style must change together in all three places. Size is compared exactly against 7f.
      if (font.Name != j.ax(-1672790466))
      {
        return true;
      }
      if (font.Size != 7f)
      {
        return true;
      }
      if (font.Style != FontStyle.Regular)
      {
        return true;
      }
      return false;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.Font" /> to its default value.
    /// </summary>
    protected virtual void ResetFont()
    {
      Font = new Font(j.ax(-1672790466), 7f, FontStyle.Regular);
    }

    /// <summary>
    /// Gets whether the axis labels are vertical or horizontal.
    /// </summary>
    internal virtual Orientation GetLabelsOrientation()
    {
      return m_enmLabelsOrientation;
    }

    /// <summary>
    /// Sets whether the axis labels are vertical or horizontal.
    /// </summary>
    internal virtual void SetLabelsOrientation(Orientation orientation)
    {
      // Unlike the public setters, this takes no drawing lock.
      if (m_enmLabelsOrientation != orientation)
      {
        m_enmLabelsOrientation = orientation;
        OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790051)));
      }
    }

    /// <summary>
    /// Determines if the labels orientation should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeLabelsOrientation()
    {
      return GetLabelsOrientation() != Orientation.Horizontal;
    }

    /// <summary>
    /// Resets the labels orientation to its default value.
    /// </summary>
    protected virtual void ResetLabelsOrientation()
    {
      SetLabelsOrientation(Orientation.Horizontal);
    }

    /// <summary>
    /// Determines whether to show labels.
    /// </summary>
    /// <remarks>
    /// Property type: bool
    /// </remarks>
     public virtual bool LabelsVisible
    {
      get
      {
        return m_bLabelsVisible;
      }
      set
      {
        if (m_bLabelsVisible != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bLabelsVisible = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790027)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.LabelsVisible" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeLabelsVisible()
    {
      return !LabelsVisible;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.LabelsVisible" /> to its default value.
    /// </summary>
    protected virtual void ResetLabelsVisible()
    {
      LabelsVisible = true;
    }

    /// <summary>
    /// Determines the amount of minor ticks to show.
    /// </summary>
    /// <remarks>
    /// Property type: int
    /// </remarks>
     public virtual int MinorTickCount
    {
      get
      {
        return m_nMinorTickCount;
      }
      set
      {
        // Negative counts are ignored silently, and zero is accepted. Ticks are recalculated with
        // the current AutoMajorTickIntervals setting, so fixed intervals stay fixed.
        if (m_nMinorTickCount != value && 0 <= value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);
          try
          {
            m_nMinorTickCount = value;
            RecalculateTicks(AutoMajorTickIntervals);
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790047)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.MinorTickCount" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeMinorTickCount()
    {
      // The default 4 must match the field initializer.
      return MinorTickCount != 4;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.MinorTickCount" /> to its default value.
    /// </summary>
    protected virtual void ResetMinorTickCount()
    {
      MinorTickCount = 4;
    }

    /// <summary>
    /// Gets the amount of major ticks to show.
    /// </summary>
     internal virtual int GetMajorTickCount()
    {
      return m_nMajorTickCount;
    }

    /// <summary>
    /// Sets the amount of major ticks to show.
    /// </summary>
    internal virtual void SetMajorTickCount(int nCount)
    {
      // Counts below 2 are ignored silently. Unlike the public setters, this takes no drawing
      // lock, and it always recalculates with automatic intervals.
      if (m_nMajorTickCount != nCount && 2 <= nCount)
      {
        m_nMajorTickCount = nCount;
        RecalculateTicks(true);
        OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790246)));
        return;
      }
      return;
    }

    /// <summary>
    /// Determines if the major tick count should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeMajorTickCount()
    {
      // The default 5 must match the field initializer.
      return GetMajorTickCount() != 5;
    }

    /// <summary>
    /// Resets the major tick count to its default value.
    /// </summary>
    protected virtual void ResetMajorTickCount()
    {
      SetMajorTickCount(5);
    }

    /// <summary>
    /// Determines the length in pixels of minor ticks.
    /// </summary>
    /// <remarks>
    /// Property type: int
    /// </remarks>
     public virtual int MinorTickLength
    {
      get
      {
        return m_nMinorTickLength;
      }
      set
      {
        // Negative lengths are ignored silently, and zero is accepted. A tick length does not
        // change tick positions, so ticks are not recalculated.
        if (m_nMinorTickLength != value && 0 <= value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_nMinorTickLength = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790217)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }

          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.MinorTickLength" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeMinorTickLength()
    {
      // The default 3 must match the field initializer.
      return MinorTickLength != 3;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.MinorTickLength" /> to its default value.
    /// </summary>
    protected virtual void ResetMinorTickLength()
    {
      MinorTickLength = 3;
    }

    /// <summary>
    /// Determines the length in pixels of major ticks.
    /// </summary>
    /// <remarks>
    /// Property type: int
    /// </remarks>
     public virtual int MajorTickLength
    {
      get
      {
        return m_nMajorTickLength;
      }
      set
      {
        // Same rule as MinorTickLength: negative values are ignored and ticks are not
        // recalculated.
        if (m_nMajorTickLength != value && 0 <= value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);
          try
          {
            m_nMajorTickLength = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790239)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.MajorTickLength" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeMajorTickLength()
    {
      // The default 6 must match the field initializer.
      return MajorTickLength != 6;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.MajorTickLength" /> to its default value.
    /// </summary>
    protected virtual void ResetMajorTickLength()
    {
      MajorTickLength = 6;
    }

    /// <summary>
    /// Gets the axis' internal collection of <see cref="T:EvreRex.LineChart.LimitLine" /> objects.
    /// </summary>
    /// <remarks>
    /// Property type: EvreRex.LineChart.LimitLineCollection
    /// </remarks>
     public virtual LimitLineCollection LimitLines
    {
      get
      {
        return m_cLimitLines;
      }
      set
      {
        if (m_cLimitLines != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            if (null != m_cLimitLines)
            {
              // The handler is removed before clearing, so changes the old collection reports while
              // being cleared are not forwarded as changes of this axis. The old collection is
              // emptied, so a caller still holding it finds it empty afterwards.
              m_cLimitLines.PropertyChanged -= new PropertyChangedEventHandler(OnLimitLinesPropertyChanged);
              m_cLimitLines.Clear();
              m_cLimitLines.SetCurrentChart(null);
            }
            m_cLimitLines = value;
            // The new collection is given the current chart base. During Initialize that chart base
            // is still null.
            m_cLimitLines.PropertyChanged += new PropertyChangedEventHandler(OnLimitLinesPropertyChanged);
            m_cLimitLines.SetCurrentChart(GetChartBase());
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790181)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.LimitLines" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeLimitLines()
    {
      // An empty collection is not persisted. Resetting replaces the collection, which empties the
      // current one.
      return LimitLines.Count > 0;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.LimitLines" /> to its default value.
    /// </summary>
    protected virtual void ResetLimitLines()
    {
      LimitLines = new LimitLineCollection();
    }

    /// <summary>
    /// Determines whether to show limit lines.
    /// </summary>
    /// <remarks>
    /// Type of property: bool
    /// </remarks>
     public virtual bool LimitLinesVisible
    {
      get
      {
        return m_bLimitLinesVisible;
      }
      set
      {
        if (m_bLimitLinesVisible != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bLimitLinesVisible = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790200)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if LimitLinesVisible should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeLimitLinesVisible()
    {
      return !LimitLinesVisible;
    }

    /// <summary>
    /// Resets LimitLinesVisible to its default value.
    /// </summary>
    protected virtual void ResetLimitLinesVisible()
    {
      LimitLinesVisible = true;
    }

    /// <summary>
    /// Gets the axis' internal collection of <see cref="T:EvreRex.LineChart.Region" /> objects.
    /// </summary>
    /// <remarks>
    /// Property type: EvreRex.LineChart.RegionCollection
    /// </remarks>
     public virtual RegionCollection Regions
    {
      get
      {
        return m_cRegions;
      }
      set
      {
        if (m_cRegions != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            if (null != m_cRegions)
            {
              // These are the same detach and attach steps as for LimitLines. Here the chart base is
              // passed before the handler is subscribed.
              m_cRegions.PropertyChanged -= new PropertyChangedEventHandler(OnRegionsPropertyChanged);
              m_cRegions.Clear();
              m_cRegions.Parent = null;
            }
            m_cRegions = value;
            m_cRegions.Parent = GetChartBase();
            m_cRegions.PropertyChanged += new PropertyChangedEventHandler(OnRegionsPropertyChanged);
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790176)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.Regions" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeRegions()
    {
      return Regions.Count > 0;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.Regions" /> to its default value.
    /// </summary>
    protected virtual void ResetRegions()
    {
      Regions = new RegionCollection();
    }

    /// <summary>
    /// Determines whether to show regions.
    /// </summary>
    /// <remarks>
    /// Type of property: bool
    /// </remarks>
     public virtual bool RegionsVisible
    {
      get
      {
        return m_bRegionsVisible;
      }
      set
      {
        if (m_bRegionsVisible != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_bRegionsVisible = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790894)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if RegionsVisible should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeRegionsVisible()
    {
      return !RegionsVisible;
    }

    /// <summary>
    /// Resets RegionsVisible to its default value.
    /// </summary>
    protected virtual void ResetRegionsVisible()
    {
      RegionsVisible = true;
    }

    /// <summary>
    /// Gets or sets the format of the axis labels (a C# format).
    /// </summary>
    /// <remarks>
    /// Property type: string
    /// </remarks>
     public string StringFormat
    {
      get
      {
        return m_sStringFormat;
      }
      set
      {
        if (m_sStringFormat != value)
        {
          if (null != m_DrawingExclusiveLock)
            Monitor.Enter(m_DrawingExclusiveLock);

          try
          {
            m_sStringFormat = value;
            OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790897)));
          }
          finally
          {
            if (null != m_DrawingExclusiveLock)
              Monitor.Exit(m_DrawingExclusiveLock);
          }
          return;
        }
        return;
      }
    }

    /// <summary>
    /// Determines if <see cref="P:EvreRex.LineChart.Axis.StringFormat" /> should be persisted. It is not persisted if set to the default value.
    /// </summary>
    protected virtual bool ShouldSerializeStringFormat()
    {
      // Only exactly string.Empty counts as the default.
      return StringFormat != string.Empty;
    }

    /// <summary>
    /// Resets <see cref="P:EvreRex.LineChart.Axis.StringFormat" /> to its default value.
    /// </summary>
    protected virtual void ResetStringFormat()
    {
      StringFormat = string.Empty;
    }

    /// <summary>
    /// Gets if the object is disposed.
    /// </summary>
    /// <remarks>
    /// This property is readonly.
    /// </remarks>
    public virtual bool IsDisposed
    {
      get
      {
        return bIsDisposed;
      }
    }

    /// <summary>
    /// Select a region in the axis.
    /// </summary>
    /// <param name="sName">
    /// The name of the region to select.
    /// </param>
    /// <returns>
    /// Whether it is possible to select the specified region.
    /// </returns>
     public virtual bool SelectRegion(string sName)
    {
      // The base axis never selects a region. Derived axes override this.
      return false;
    }

    /// <summary>
    /// Gets the associated lock object, which synchronizes access to the chart.
    /// </summary>
    internal virtual object GetChartLocator()
    {
      return m_flsChartLocator;
    }

    /// <summary>
    /// Sets the associated lock object, which synchronizes access to the chart.
    /// </summary>
    internal virtual void SetChartLocator(object locator)
    {
      m_flsChartLocator = locator;
    }

    /// <summary>
    /// Gets the associated lock object, which synchronizes access to the regions.
    /// </summary>
    internal virtual object GetRegionsLocator()
    {
      return m_RegionsLocator;
    }

    /// <summary>
    /// Sets the associated lock object, which synchronizes access to the regions.
    /// </summary>
    internal virtual void SetRegionsLocator(object locator)
    {
      m_RegionsLocator = locator;
    }

    /// <summary>
    /// Gets the chart base.
    /// </summary>
    internal virtual ChartBase GetChartBase()
    {
      return m_ChartBase;
    }

    /// <summary>
    /// Sets the chart base.
    /// </summary>
    internal virtual void SetChartBase(ChartBase chartBase)
    {
      if (m_ChartBase != chartBase)
      {
        m_ChartBase = chartBase;
        if (m_ChartBase is LineChart)
        {
          // The drawing lock is read by reflection from a non-public instance field of LineChart,
          // so the setters of this axis take the same lock as that chart's drawing. Any other
          // chart base type, or null, sets the lock to null, and the setters then run without
          // locking. If the chart is a LineChart but the field is not found, the earlier lock
          // value is kept.
          System.Reflection.FieldInfo fieldInfo = typeof(LineChart).GetField(j.ax(-1672790854), System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
          if (null != fieldInfo)
          {
            m_DrawingExclusiveLock = fieldInfo.GetValue(m_ChartBase);
            return;
          }
        }
        else
        {
          m_DrawingExclusiveLock = null;
        }
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the location of the axis.
    /// </summary>
    internal virtual Point GetLocation()
    {
      return m_pLocation;
    }

    /// <summary>
    /// Sets the location of the axis.
    /// </summary>
    internal virtual void SetLocation(Point location)
    {
      if (m_pLocation.X != location.X || m_pLocation.Y != location.Y)
      {
        m_pLocation = location;
        // This recalculates with automatic intervals regardless of AutoMajorTickIntervals.
        RecalculateTicks(true);
      }
      return;
    }

    /// <summary>
    /// Gets the size of the axis.
    /// </summary>
    internal virtual int GetSize()
    {
      return m_nSize;
    }

    /// <summary>
    /// Sets the size of the axis.
    /// </summary>
    internal virtual void SetSize(int nSize)
    {
      if (m_nSize != nSize)
      {
        m_nSize = nSize;
        // This also recalculates with automatic intervals. In the three-argument constructor a
        // size of 100 equals the field default, so no recalculation happens there.
        RecalculateTicks(true);
      }
      return;
    }

    /// <summary>
    /// Gets the length of the axis.
    /// </summary>
    internal virtual int GetLength()
    {
      return m_nLength;
    }

    /// <summary>
    /// Sets the length of the axis.
    /// </summary>
    internal virtual void SetLength(int nLength)
    {
      if (m_nLength != nLength)
      {
        // Unlike SetSize, a new length does not recalculate ticks.
        m_nLength = nLength;
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the original major tick marks.
    /// </summary>
    internal virtual List<AxisTick> GetOriginalMajorTickMarks()
    {
      // A null list yields a fresh empty list on each call, so items added to it are not kept.
      if (null != m_cOrignalMajorTickMarks)
        return m_cOrignalMajorTickMarks;
      return new List<AxisTick>();
    }

    /// <summary>
    /// Sets the original major tick marks.
    /// </summary>
    internal virtual void SetOriginalMajorTickMarks(List<AxisTick> tickMarks)
    {
      if (m_cOrignalMajorTickMarks != tickMarks)
      {
        // The previous list is cleared before being replaced, so a caller still holding it sees it
        // emptied. Passing the current list again changes nothing.
        if (null != m_cOrignalMajorTickMarks)
          m_cOrignalMajorTickMarks.Clear();
        m_cOrignalMajorTickMarks = tickMarks;
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the pixel positions of the minor ticks.
    /// </summary>
    internal virtual List<int> GetMajorTickCountList()
    {
      // A null list yields a fresh empty list on each call, so items added to it are not kept.
      if (null != m_cMajorTickCountList)
        return m_cMajorTickCountList;
      return new List<int>();
    }

    /// <summary>
    /// Sets the pixel positions of the minor ticks.
    /// </summary>
    internal virtual void SetMajorTickCountList(List<int> counts)
    {
      if (m_cMajorTickCountList != counts)
      {
        // The previous list is cleared before being replaced, so a caller still holding it sees it
        // emptied. Passing the current list again changes nothing.
        if (null != m_cMajorTickCountList)
          m_cMajorTickCountList.Clear();
        m_cMajorTickCountList = counts;
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the original font of the labels.
    /// </summary>
    internal virtual Font GetOriginalFont()
    {
      return m_fntOriginalFont;
    }

    /// <summary>
    /// Sets the original font of the labels.
    /// </summary>
    internal virtual void SetOriginalFont(Font font)
    {
      if (m_fntOriginalFont != font)
      {
        // The previous original font is disposed, so the axis owns fonts stored here.
        if (null != m_fntOriginalFont)
          m_fntOriginalFont.Dispose();
        m_fntOriginalFont = font;
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the string format of the labels.
    /// </summary>
    internal virtual StringFormat GetLabelFormat()
    {
      return m_sfFormat;
    }

    /// <summary>
    /// Sets the string format of the labels.
    /// </summary>
    internal virtual void SetLabelFormat(StringFormat format)
    {
      if (m_sfFormat != format)
      {
        // The previous StringFormat is disposed, so the axis owns the format stored here.
        if (null != m_sfFormat)
          m_sfFormat.Dispose();
        m_sfFormat = format;
        return;
      }
      return;
    }

    /// <summary>
    /// Gets the cached size of the axis.
    /// </summary>
    internal virtual Point GetCachedAxisSize()
    {
      return m_pCachedAxisSize;
    }

    /// <summary>
    /// Sets the cached size of the axis.
    /// </summary>
    internal virtual void SetCachedAxisSize(Point size)
    {
      if (m_pCachedAxisSize != size)
        m_pCachedAxisSize = size;
      return;
    }

    /// <summary>
    /// Draw the axis.
    /// </summary>
    /// <param name="g">
    /// The graphic object to draw onto.
    /// </param>
    internal void Draw(Graphics g)
    {
      if (IsDisposed)
        return;
      if (!Visible)
        return;
      // Parts are drawn in this order, so labels and the description paint over the axis line and
      // ticks. A disposed or hidden axis draws nothing.
      DrawAxisCore(g);
      if (LabelsVisible)
        DrawLabelsCore(g);
      // A null description is not equal to string.Empty, so it also reaches DrawDescriptionCore.
      if (Description != string.Empty)
        DrawDescriptionCore(g);
      return;
    }

    /// <summary>
    /// Draw the axis' regions.
    /// </summary>
    /// <param name="g">
    /// The graphic object to draw onto.
    /// </param>
    internal void DrawRegions(Graphics g)
    {
      // A hidden axis also hides its regions, grid lines and limit lines, whatever their own flags
      // say.
      if (Visible && RegionsVisible)
        DrawRegionsCore(g);
      return;
    }

    /// <summary>
    /// Draw the axis' grid lines (major and minor ticks).
    /// </summary>
    /// <param name="g">
    /// The graphic object to draw onto.
    /// </param>
    internal void DrawGridLines(Graphics g)
    {
      if (Visible && GridLinesVisible)
        DrawGridLinesCore(g);
      return;
    }

    /// <summary>
    /// Draw the axis' limit lines.
    /// </summary>
    /// <param name="g">
    /// The graphic object to draw onto.
    /// </param>
    internal void DrawLimitLines(Graphics g)
    {
      if (Visible && LimitLinesVisible)
        DrawLimitLinesCore(g);
      return;
    }

    /// <summary>
    /// Calculate the label point based on the label size and the area the label is in.
    /// </summary>
    /// <param name="labelSize">
    /// The label's size.
    /// </param>
    /// <param name="alignment">
    /// The label's aligment.
    /// </param>
    /// <param name="area">
    /// The area to calculate in.
    /// </param>
    /// <returns>
    /// The point to draw the label from.
    /// </returns>
    internal Point GetLabelPoint(SizeF labelSize, Alignment alignment, Rectangle area)
    {
      // This padding in pixels is kept between the label and every edge the label is not centred
      // on.
      int padding = 8;

      int X, Y;

      // Worked example for area X = 10, Width = 100 and a label width of 30. The W side gives 10 +
      // 8 = 18. Centred gives 10 + (100 - 30) / 2 = 45. The E side gives 10 + 100 - 8 - 30 = 72.
      // Label sizes are truncated to int first. A label wider than the area gives a negative
      // offset when centred, so it starts left of area.X.
      switch (alignment)
      {
        //Horizontal position
        case Alignment.NW: case Alignment.W: case Alignment.SW: X = area.X + padding; break;
        default:/*C, N, S*/ X = area.X + (area.Width - (int)labelSize.Width) / 2; break;
        case Alignment.NE: case Alignment.E: case Alignment.SE: X = area.X + area.Width - padding - (int)labelSize.Width; break;
      }
      switch (alignment)
      {
        //Vertical position
        case Alignment.NW: case Alignment.N: case Alignment.NE: Y = area.Y + padding; break;
        // Any alignment not listed, including C, W and E, is centred vertically. Y is derived the
        // same way as X, using area.Y and area.Height.
        default:/*C, W, E*/ Y = area.Y + (area.Height - (int)labelSize.Height) / 2; break;
        case Alignment.SW: case Alignment.S: case Alignment.SE: Y = area.Y + area.Height - padding - (int)labelSize.Height; break;
      }

      return new Point(X, Y);
    }

      private void UpdateOriginalFont()
        {
            // On Windows CE the original font is a new object from FontHelper.CreateRotatedFont,
            // built from the current name, Font.Size + 3 (10 for the default 7) and 90. Elsewhere it
            // is the Font instance itself, so both fields then refer to one object.
            if (Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                SetOriginalFont(FontHelper.CreateRotatedFont(Font.Name, Font.Size + 3f, 90));
            }
            else
            {
                SetOriginalFont(Font);
            }
        }

    /// <summary>
    /// Occurs when the limit lines collection items property has changed.
    /// </summary>
    private void OnLimitLinesPropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      // Item changes are forwarded as a fixed prefix joined with the item's property name. This
      // lets listeners tell a limit line change from a change of the axis itself.
      OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790817) + e.PropertyName));
      return;
    }

    /// <summary>
    /// Occurs when the regions collection items property has changed.
    /// </summary>
    private void OnRegionsPropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      // Region item changes are forwarded the same way, with their own prefix.
      OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790798) + e.PropertyName));
      return;
    }

    /// <summary>
    /// Occurs when the collection has been cleared.
    /// </summary>
    private void OnCollectionCleared(object sender, EventArgs e)
    {
      // This raises the same property name as the LimitLines setter, so listeners see the same
      // name as when the collection is replaced.
      OnPropertyChanged(new PropertyChangedEventArgs(j.ax(-1672790181)));
      return;
    }

    /// <summary>
    /// Occurs when a property of the axis has changed.
    /// </summary>
    public event PropertyChangedEventHandler PropertyChanged
    {
      // Synchronized add and remove lock on the axis instance. Concurrent subscriptions therefore
      // cannot lose a handler between reading and writing the delegate field. Raising the event
      // does not take this lock.
      [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
      add
      {
        m_eventPropertyChanged = (PropertyChangedEventHandler)System.Delegate.Combine(m_eventPropertyChanged, value);
      }
      [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
      remove
      {
        m_eventPropertyChanged = (PropertyChangedEventHandler)System.Delegate.Remove(m_eventPropertyChanged, value);
      }
    }

    /// <summary>
    /// Fire the PropertyChanged event.
    /// </summary>
    /// <param name="e">
    /// The event's arguments.
    /// </param>
    protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
    {
      // Setting the protected flag to false silences every notification of this axis, including
      // those forwarded from the limit line and region collections.
      if (m_bShouldFirePropertyChanged && null != m_eventPropertyChanged)
        m_eventPropertyChanged(this, e);
    }

    #region IDisposable

    /// <summary>
    /// Dispose.
    /// </summary>
    /// <param name="bDisposing">
    /// Whether disposing managed resources.
    /// </param>
    protected virtual void Dispose(bool bDisposing)
    {
      // A second call does nothing. From the finalizer bDisposing is false, so only the flag is
      // set, and the fonts, format and lists are left to the garbage collector.
      if (false == bIsDisposed)
      {
        if (bDisposing)
        {
          if (null != m_sfFormat)
          {
            m_sfFormat.Dispose();
            m_sfFormat = null;
          }

          if (null != m_fntFont)
          {
            m_fntFont.Dispose();
            m_fntFont = null;
          }

          if (null != m_fntOriginalFont)
          {
            m_fntOriginalFont.Dispose();
            m_fntOriginalFont = null;
          }

          // The collections are cleared, not disposed, before the references are dropped.
          if (null != m_cRegions)
          {
            m_cRegions.Clear();
            m_cRegions = null;
          }

          if (null != m_cLimitLines)
          {
            m_cLimitLines.Clear();
            m_cLimitLines = null;
          }

          if (null != m_cMajorTickCountList)
          {
            m_cMajorTickCountList.Clear();
            m_cMajorTickCountList = null;
          }

          if (null != m_cOrignalMajorTickMarks)
          {
            m_cOrignalMajorTickMarks.Clear();
            m_cOrignalMajorTickMarks = null;
          }
        }
        bIsDisposed = true;
      }
      return;
    }

    /// <summary>
    /// Dispose.
    /// </summary>
    public void Dispose()
    {
      Dispose(true);
      // Dispose(true) has already released everything, so the finalizer is not needed.
      GC.SuppressFinalize(this);
      return;
    }

    /// <summary>
    /// Finalize.
    /// </summary>
    ~Axis()
    {
      Dispose(false);
      return;
    }

    #endregion

    #region Data Declarations

    /// <summary>
    /// The event that occurs when the axis' properties are changed.
    /// </summary>
    private PropertyChangedEventHandler m_eventPropertyChanged;
    /// <summary>
    /// The location of the axis.
    /// </summary>
    private Point m_pLocation = AxisAppearanceDefaults.Location;
    /// <summary>
    /// The axis' cached size.
    /// </summary>
    private Point m_pCachedAxisSize = Point.Empty;
    /// <summary>
    /// The size of the axis.
    /// </summary>
    private int m_nSize = 100;
    /// <summary>
    /// The length of the axis.
    /// </summary>
    private int m_nLength = 100;
    /// <summary>
    /// The axis' color.
    /// </summary>
    private Color m_clrColor = AxisAppearanceDefaults.Color;
    /// <summary>
    /// The axis' grid color.
    /// </summary>
    private Color m_clrGridColor = AxisAppearanceDefaults.GridColor;
    /// <summary>
    /// Whether to show grid lines.
    /// </summary>
    private bool m_bGridLinesVisible = true;
    /// <summary>
    /// The font of the axis labels.
    /// </summary>
    private Font m_fntFont;
    /// <summary>
    /// The original value of Font. Used when resizing the chart.
    /// </summary>
    private Font m_fntOriginalFont;
    /// <summary>
    /// Whether to show the labels on the axis.
    /// </summary>
    private bool m_bLabelsVisible = true;
    /// <summary>
    /// The number of minor ticks to show.
    /// </summary>
    private int m_nMinorTickCount = 4;
    /// <summary>
    /// The amount of major ticks to show.
    /// </summary>
    private int m_nMajorTickCount = 5;
    /// <summary>
    /// The length in pixels of minor ticks.
    /// </summary>
    private int m_nMinorTickLength = 3;
    /// <summary>
    /// The length in pixels of major ticks.
    /// </summary>
    private int m_nMajorTickLength = 6;
    /// <summary>
    /// The axis' internal collection of LimitLine objects.
    /// </summary>
    private LimitLineCollection m_cLimitLines;
    /// <summary>
    /// Whether to show the axis visible.
    /// </summary>
    private bool m_bVisible = true;
    /// <summary>
    /// The description of the axis - i.e. name of the axis.
    /// </summary>
    private string m_sDescription = string.Empty;
    /// <summary>
    /// The axis' internal collection of Region objects.
    /// </summary>
    private RegionCollection m_cRegions;
    /// <summary>
    /// Whether to show the regions.
    /// </summary>
    private bool m_bRegionsVisible = true;
    /// <summary>
    /// Whether to show the limit lines.
    /// </summary>
    private bool m_bLimitLinesVisible = true;
    /// <summary>
    /// Whether to automatically calculate the Major Tick Intervals or to use
    /// the setting from the MajorTickIntervals.
    /// </summary>
    private bool m_bAutoCalculateMajorTickInterval;
    /// <summary>
    /// The C# string format of the axis labels.
    /// </summary>
    private string m_sStringFormat = string.Empty;
    /// <summary>
    /// The StringFormat object for the axis labels.
    /// Used when resizing the chart.
    /// </summary>
    private StringFormat m_sfFormat;
    /// <summary>
    /// The ChartBase owner object.
    /// </summary>
    private ChartBase m_ChartBase;
    /// <summary>
    /// An object used for locking the drawing, so that the drawing methods will not collide.
    /// </summary>
    protected object m_DrawingExclusiveLock;
    /// <summary>
    /// An internal object locator. Used internally to lock the drawing.
    /// </summary>
    private object m_flsChartLocator;
    /// <summary>
    /// An internal object locator. Used internally to lock the regions.
    /// </summary>
    private object m_RegionsLocator;
    /// <summary>
    /// Whether to automatically set the value for <see cref="P:EvreRex.LineChart.Axis.MajorTickIntervals" />.
    /// </summary>
    private int m_AutoMtiTriggerFactor;
    /// <summary>
    /// The pixel positions of the minor ticks.
    /// </summary>
    private List<int> m_cMajorTickCountList = new List<int>();
    /// <summary>
    /// The original major tick marks.
    /// Used when resizing the chart.
    /// </summary>
    private List<AxisTick> m_cOrignalMajorTickMarks = new List<AxisTick>();
    /// <summary>
    /// Whether the object is disposed.
    /// </summary>
    private bool bIsDisposed = default(bool);
    /// <summary>
    /// Whether to fire the PropertyChanged events.
    /// </summary>
    protected bool m_bShouldFirePropertyChanged;
    /// <summary>
    /// In what orientation the axis' labels will be drawn.
    /// </summary>
    private Orientation m_enmLabelsOrientation;

    #endregion
  }
}
