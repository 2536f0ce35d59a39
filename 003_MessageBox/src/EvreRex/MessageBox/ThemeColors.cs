/*
 * Holds a message-box color scheme as two parallel sets: current colors exposed through public
 * properties, and initial colors captured by the constructor, SetDefaultColors, CopyDefaultsFrom
 * or CopyFrom. Each property setter stores a changed value and raises PropertyChanged with the
 * property's name. The ShouldSerializeX and ResetX pairs follow the naming pattern that the
 * designer and property grid look for, and they compare the current set against the initial set or
 * restore it. The Reset methods and the internal copy methods write fields directly, so they raise
 * no change notification. Button colors are InkColor objects that are copied when kept as initial
 * values, so the two sets never share an instance.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using EvreRex.Common.Drawing;

namespace EvreRex.MessageBox
{
    public class ThemeColors : INotifyPropertyChanged
    {
        /// <summary>
        /// Backing delegate for PropertyChanged; it is null until the first handler is added and
        /// returns to null when Delegate.Remove takes the last one.
        /// </summary>
        private PropertyChangedEventHandler PropertyChanged_Handler;
        /// <summary>
        /// Initial values form the baseline that each ShouldSerializeX compares against and each
        /// ResetX restores.
        /// </summary>
        private Color m_InitialGradientFillFromColor;
        private Color m_InitialGradientFillToColor;
        private Color m_InitialBorderColor;
        private Color m_InitialBackColor;
        private Color m_InitialTitleFontColor;
        private Color m_InitialButtonsFontColor;
        private Color m_InitialTextFontColor;
        /// <summary>
        /// Button colors for the selected and normal states; each InkColor carries Color1 through
        /// Color4, and all four take part in the ShouldSerialize comparison.
        /// </summary>
        private EvreRex.Common.Drawing.InkColor m_ButtonColorSelected;
        private EvreRex.Common.Drawing.InkColor m_ButtonColorNormal;
        /// <summary>
        /// Current values returned and changed through the public properties.
        /// </summary>
        private Color m_GradientFillFromColor;
        private Color m_GradientFillToColor;
        private Color m_BorderColor;
        private Color m_BackColor;
        private Color m_TitleFontColor;
        private Color m_ButtonsFontColor;
        private Color m_TextFontColor;
        /// <summary>
        /// Chains to the nine-argument constructor, passing MessageBoxPanel's static colors in
        /// parameter order: OutlineColor becomes GradientFillFromColor, SurfaceColor
        /// GradientFillToColor, BackgroundColor BackColor, ShadowColor BorderColor, and the two new
        /// InkColor values become the selected and normal button colors.
        /// </summary>
        public ThemeColors()
            : this(MessageBoxPanel.OutlineColor, MessageBoxPanel.SurfaceColor, MessageBoxPanel.BackgroundColor, MessageBoxPanel.ShadowColor, MessageBoxPanel.TitleColor, MessageBoxPanel.TextColor, MessageBoxPanel.ButtonTextColor, new EvreRex.Common.Drawing.InkColor(MessageBoxPanel.ButtonStart, MessageBoxPanel.ButtonMid, MessageBoxPanel.ButtonEnd, MessageBoxPanel.ButtonLow), new EvreRex.Common.Drawing.InkColor(MessageBoxPanel.GradientStart, MessageBoxPanel.GradientMid, MessageBoxPanel.GradientEnd, MessageBoxPanel.GradientLow))
        {
        }
        /// <summary>
        /// Placeholder baselines; the constructor's SetDefaultColors call replaces both with copies
        /// of its arguments before the object is returned.
        /// </summary>
        private EvreRex.Common.Drawing.InkColor m_InitialButtonColorSelected = new EvreRex.Common.Drawing.InkColor();
        private EvreRex.Common.Drawing.InkColor m_InitialButtonColorNormal = new EvreRex.Common.Drawing.InkColor();
        /// <summary>
        /// Current fields take the arguments as given, including the caller's InkColor instances,
        /// while SetDefaultColors records the same values as the baseline with the InkColors
        /// copied. Right after construction every Color-typed ShouldSerializeX therefore returns
        /// false.
        /// </summary>
        public ThemeColors(Color aGradientFillFromColor, Color aGradientFillToColor, Color aBackColor, Color aBorderColor, Color aTitleFontColor, Color aTextFontColor, Color aButtonsFontColor, EvreRex.Common.Drawing.InkColor aButtonColorSelected, EvreRex.Common.Drawing.InkColor aButtonColorNormal)
        {
            this.m_GradientFillFromColor = aGradientFillFromColor;
            this.m_GradientFillToColor = aGradientFillToColor;
            this.m_BackColor = aBackColor;
            this.m_BorderColor = aBorderColor;
            this.m_TitleFontColor = aTitleFontColor;
            this.m_ButtonsFontColor = aButtonsFontColor;
            this.m_TextFontColor = aTextFontColor;
            this.m_ButtonColorSelected = aButtonColorSelected;
            this.m_ButtonColorNormal = aButtonColorNormal;
            //
            // save initial values
            //
            SetDefaultColors(aGradientFillFromColor, aGradientFillToColor, aBackColor, aBorderColor, aTitleFontColor, aTextFontColor, aButtonsFontColor, aButtonColorSelected, aButtonColorNormal);
        }
        #region PropertyChanged event
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized locks on this instance, so concurrent add and remove calls cannot lose
            // a handler while the delegates are combined or split.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                PropertyChanged_Handler = (PropertyChangedEventHandler)Delegate.Combine(PropertyChanged_Handler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                PropertyChanged_Handler = (PropertyChangedEventHandler)Delegate.Remove(PropertyChanged_Handler, value);
            }
        }
        #endregion PropertyChanged event
        #region INotifyPropertyChanged Members
        //
        // INotifyPropertyChanged methods
        //
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            // Skips raising when no handler is attached.
            if (null != PropertyChanged_Handler)
            {
                PropertyChanged_Handler(this, e);
            }
        }
        /// <summary>
        /// Builds the event args only when a handler is attached, so unobserved changes allocate
        /// nothing.
        /// </summary>
        protected virtual void OnPropertyChanged(string aName)
        {
            if (null != PropertyChanged_Handler)
            {
                PropertyChangedEventArgs E = new PropertyChangedEventArgs(aName);
                PropertyChanged_Handler(this, E);
            }
        }
        #endregion Members
        #region Methods
        public EvreRex.Common.Drawing.InkColor ButtonColorSelected
        {
            get
            {
                return m_ButtonColorSelected;
            }
            set
            {
                // Reference comparison: assigning a different InkColor with the same four colors
                // still raises PropertyChanged, while assigning the instance already held raises
                // nothing.
                if (!Object.ReferenceEquals(m_ButtonColorSelected, value))
                {
                    m_ButtonColorSelected = value;
                    OnPropertyChanged("ButtonColorSelected");
                }
            }
        }
        protected virtual bool ShouldSerializeButtonColorSelected()
        {
            // True when any of the four colors differs from the baseline. For example, if only
            // Color3 differs, the first two tests are false and the third makes the result true.
            // System.Drawing.Color equality also weighs the color's name, so a named color and an
            // identical FromArgb value count as different.
            return ((this.m_ButtonColorSelected.Color1 != this.m_InitialButtonColorSelected.Color1) || ((this.m_ButtonColorSelected.Color2 != this.m_InitialButtonColorSelected.Color2) || ((this.m_ButtonColorSelected.Color3 != this.m_InitialButtonColorSelected.Color3) || (this.m_ButtonColorSelected.Color4 != this.m_InitialButtonColorSelected.Color4))));
        }
        protected virtual void ResetButtonColorSelected()
        {
            // Restores a fresh copy so the baseline instance is never handed out through the
            // property. The field is written directly, so no PropertyChanged is raised.
            this.m_ButtonColorSelected = new EvreRex.Common.Drawing.InkColor(this.m_InitialButtonColorSelected);
        }
        public EvreRex.Common.Drawing.InkColor ButtonColorNormal
        {
            get
            {
                return m_ButtonColorNormal;
            }
            set
            {
                // Same reference test as ButtonColorSelected, with the same consequences for
                // equal-but-distinct instances.
                if (!Object.ReferenceEquals(m_ButtonColorNormal, value))
                {
                    m_ButtonColorNormal = value;
                    OnPropertyChanged("ButtonColorNormal");
                }
            }
        }
        protected virtual bool ShouldSerializeButtonColorNormal()
        {
            // Same four-color test as ShouldSerializeButtonColorSelected, against the normal-state
            // baseline.
            return ((this.m_ButtonColorNormal.Color1 != this.m_InitialButtonColorNormal.Color1) || ((this.m_ButtonColorNormal.Color2 != this.m_InitialButtonColorNormal.Color2) || ((this.m_ButtonColorNormal.Color3 != this.m_InitialButtonColorNormal.Color3) || (this.m_ButtonColorNormal.Color4 != this.m_InitialButtonColorNormal.Color4))));
        }
        protected virtual void ResetButtonColorNormal()
        {
            this.m_ButtonColorNormal = new EvreRex.Common.Drawing.InkColor(this.m_InitialButtonColorNormal);
        }
        public Color GradientFillFromColor
        {
            get
            {
                return m_GradientFillFromColor;
            }
            set
            {
                // Value comparison on the Color struct, so setting the color it already holds
                // raises nothing.
                if (this.m_GradientFillFromColor != value)
                {
                    this.m_GradientFillFromColor = value;
                    OnPropertyChanged("GradientFillFromColor");
                }
            }
        }
        protected virtual bool ShouldSerializeGradientFillFromColor()
        {
            // The designer persists this property only while it differs from the baseline; once
            // reset, it is left out of generated code.
            return this.m_GradientFillFromColor != this.m_InitialGradientFillFromColor;
        }
        protected virtual void ResetGradientFillFromColor()
        {
            // Direct field write, bypassing the setter, so listeners are not notified of the
            // restored color.
            this.m_GradientFillFromColor = this.m_InitialGradientFillFromColor;
        }
        public Color GradientFillToColor
        {
            get
            {
                return this.m_GradientFillToColor;
            }
            set
            {
                if (this.m_GradientFillToColor != value)
                {
                    this.m_GradientFillToColor = value;
                    OnPropertyChanged("GradientFillToColor");
                }
            }
        }
        protected virtual bool ShouldSerializeGradientFillToColor()
        {
            return this.m_GradientFillToColor != this.m_InitialGradientFillToColor;
        }
        protected virtual void ResetGradientFillToColor()
        {
            this.m_GradientFillToColor = this.m_InitialGradientFillToColor;
        }
        public Color BorderColor
        {
            get
            {
                return this.m_BorderColor;
            }
            set
            {
                // Same pattern as the gradient colors: notify only on an actual change.
                if (this.m_BorderColor != value)
                {
                    this.m_BorderColor = value;
                    OnPropertyChanged("BorderColor");
                }
            }
        }
        protected virtual bool ShouldSerializeBorderColor()
        {
            return this.m_BorderColor != this.m_InitialBorderColor;
        }
        protected virtual void ResetBorderColor()
        {
            this.m_BorderColor = this.m_InitialBorderColor;
        }
        public Color BackColor
        {
            get
            {
                return this.m_BackColor;
            }
            set
            {
                if (this.m_BackColor != value)
                {
                    this.m_BackColor = value;
                    OnPropertyChanged("BackColor");
                }
            }
        }
        protected virtual bool ShouldSerializeBackColor()
        {
            // Comparison is against the baseline last set by the constructor, SetDefaultColors,
            // CopyDefaultsFrom or CopyFrom with aSetInitialValues true.
            return this.m_BackColor != this.m_InitialBackColor;
        }
        protected virtual void ResetBackColor()
        {
            this.m_BackColor = this.m_InitialBackColor;
        }
        public Color TitleFontColor
        {
            get
            {
                return this.m_TitleFontColor;
            }
            set
            {
                if (this.m_TitleFontColor != value)
                {
                    this.m_TitleFontColor = value;
                    OnPropertyChanged("TitleFontColor");
                }
            }
        }
        protected virtual bool ShouldSerializeTitleFontColor()
        {
            return this.m_TitleFontColor != this.m_InitialTitleFontColor;
        }
        protected virtual void ResetTitleFontColor()
        {
            this.m_TitleFontColor = this.m_InitialTitleFontColor;
        }
        public Color ButtonsFontColor
        {
            get
            {
                return this.m_ButtonsFontColor;
            }
            set
            {
                if (this.m_ButtonsFontColor != value)
                {
                    this.m_ButtonsFontColor = value;
                    OnPropertyChanged("ButtonsFontColor");
                }
            }
        }
        protected virtual bool ShouldSerializeButtonsFontColor()
        {
            return this.m_ButtonsFontColor != this.m_InitialButtonsFontColor;
        }
        protected virtual void ResetButtonsFontColor()
        {
            this.m_ButtonsFontColor = this.m_InitialButtonsFontColor;
        }
        public Color TextFontColor
        {
            get
            {
                return this.m_TextFontColor;
            }
            set
            {
                // Notifies with the literal property name; if the property is renamed, this string
                // must be renamed with it or bound listeners will miss the change.
                if (this.m_TextFontColor != value)
                {
                    this.m_TextFontColor = value;
                    OnPropertyChanged("TextFontColor");
                }
            }
        }
        protected virtual bool ShouldSerializeTextFontColor()
        {
            return this.m_TextFontColor != this.m_InitialTextFontColor;
        }
        protected virtual void ResetTextFontColor()
        {
            this.m_TextFontColor = this.m_InitialTextFontColor;
        }
        /// <summary>
        /// Replaces only the baseline and leaves the current colors as they are. Afterwards each
        /// ShouldSerializeX reports whether a current color differs from these new defaults. The
        /// InkColor arguments are copied, so the baseline holds its own instances.
        /// </summary>
        internal void SetDefaultColors(Color aGradientFillFromColor, Color aGradientFillToColor, Color aBackColor, Color aBorderColor, Color aTitleFontColor, Color aTextFontColor, Color aButtonsFontColor, EvreRex.Common.Drawing.InkColor aButtonColorSelected, EvreRex.Common.Drawing.InkColor aButtonColorNormal)
        {
            //
            // save the initial values
            //
            this.m_InitialGradientFillFromColor = aGradientFillFromColor;
            this.m_InitialGradientFillToColor = aGradientFillToColor;
            this.m_InitialBackColor = aBackColor;
            this.m_InitialBorderColor = aBorderColor;
            this.m_InitialTitleFontColor = aTitleFontColor;
            this.m_InitialTextFontColor = aTextFontColor;
            this.m_InitialButtonsFontColor = aButtonsFontColor;
            this.m_InitialButtonColorSelected = new EvreRex.Common.Drawing.InkColor(aButtonColorSelected);
            this.m_InitialButtonColorNormal = new EvreRex.Common.Drawing.InkColor(aButtonColorNormal);
        }
        /// <summary>
        /// Takes the source's current colors, not its baseline, as this instance's new baseline,
        /// and leaves this instance's current colors and the source unchanged. For example, if the
        /// source shows BackColor Gray while this instance shows White, ShouldSerializeBackColor
        /// becomes true.
        /// </summary>
        internal void CopyDefaultsFrom(ThemeColors aThemeColor)
        {
            //
            // restaura los colores inicales de un tema
            //
            this.m_InitialGradientFillFromColor = aThemeColor.GradientFillFromColor;
            this.m_InitialGradientFillToColor = aThemeColor.GradientFillToColor;
            this.m_InitialBackColor = aThemeColor.BackColor;
            this.m_InitialBorderColor = aThemeColor.BorderColor;
            this.m_InitialTitleFontColor = aThemeColor.TitleFontColor;
            this.m_InitialTextFontColor = aThemeColor.TextFontColor;
            this.m_InitialButtonsFontColor = aThemeColor.ButtonsFontColor;
            this.m_InitialButtonColorSelected = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorSelected);
            this.m_InitialButtonColorNormal = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorNormal);
        }
        /// <summary>
        /// Overwrites the current colors with the source's current ones, with no PropertyChanged
        /// raised for any of them. When aSetInitialValues is false, the old baseline stays, so
        /// copied colors that differ from it will be persisted.
        /// </summary>
        internal void CopyFrom(ThemeColors aThemeColor, bool aSetInitialValues)
        {
            //
            // copy the current colors
            //
            this.m_GradientFillFromColor = aThemeColor.GradientFillFromColor;
            this.m_GradientFillToColor = aThemeColor.GradientFillToColor;
            this.m_BackColor = aThemeColor.BackColor;
            this.m_BorderColor = aThemeColor.BorderColor;
            this.m_TitleFontColor = aThemeColor.TitleFontColor;
            this.m_TextFontColor = aThemeColor.TextFontColor;
            this.m_ButtonsFontColor = aThemeColor.ButtonsFontColor;
            this.m_ButtonColorSelected = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorSelected);
            this.m_ButtonColorNormal = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorNormal);
            // When true, the baseline is set to the just-copied values, so every Color-typed
            // ShouldSerializeX turns false. The InkColors are copied again, so current and
            // baseline get separate instances.
            if (aSetInitialValues)
            {
                //
                // also keep them as the initial values
                //
                this.m_InitialGradientFillFromColor = aThemeColor.GradientFillFromColor;
                this.m_InitialGradientFillToColor = aThemeColor.GradientFillToColor;
                this.m_InitialBackColor = aThemeColor.BackColor;
                this.m_InitialBorderColor = aThemeColor.BorderColor;
                this.m_InitialTitleFontColor = aThemeColor.TitleFontColor;
                this.m_InitialTextFontColor = aThemeColor.TextFontColor;
                this.m_InitialButtonsFontColor = aThemeColor.ButtonsFontColor;
                this.m_InitialButtonColorSelected = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorSelected);
                this.m_InitialButtonColorNormal = new EvreRex.Common.Drawing.InkColor(aThemeColor.ButtonColorNormal);
            }
        }
        /// <summary>
        /// Returns a fixed text whatever colors the instance holds.
        /// </summary>
        public override string ToString()
        {
            return "MessageBoxColors";
        }
        #endregion
    }
}
