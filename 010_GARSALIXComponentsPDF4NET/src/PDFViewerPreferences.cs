using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a viewer preferences of a PDF document.
    /// </summary>
    public class PDFViewerPreferences
    {
        /// <summary>
        /// Every property reads and writes this dictionary directly; missing flags read as false.
        /// </summary>
        private PDFDictionary m_viewerPreferencesDictionary;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFViewerPreferences"/> class.
        /// </summary>
        public PDFViewerPreferences()
            : this(new PDFDictionary())
        {
        }

        internal PDFViewerPreferences(PDFDictionary viewerPreferencesDictionary)
        {
            m_viewerPreferencesDictionary = viewerPreferencesDictionary;
        }

        /// <summary>
        /// Gets the viewer preferences dictionary, which contains all predefined viewer preferences.
        /// </summary>
        public PDFDictionary Dictionary
        {
            get
            {
                return m_viewerPreferencesDictionary;
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether to hide the viewer application’s tool bars when the document is active.
        /// </summary>
        public bool HideToolbar
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/HideToolbar", false);
            }
            set
            {
                // Setting false still writes an explicit false entry instead of removing the key.
                m_viewerPreferencesDictionary.SetBoolean("/HideToolbar", value);
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether to hide the viewer application’s menu bar when the document is active.
        /// </summary>
        public bool HideMenubar
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/HideMenubar", false);
            }
            set
            {
                m_viewerPreferencesDictionary.SetBoolean("/HideMenubar", value);
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether to hide user interface elements in the document’s window (such as scroll bars and navigation controls), leaving only the document’s contents displayed.
        /// </summary>
        public bool HideWindowUI
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/HideWindowUI", false);
            }
            set
            {
                m_viewerPreferencesDictionary.SetBoolean("/HideWindowUI", value);
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether to resize the document’s window to fit the size of the first displayed page.
        /// </summary>
        public bool FitWindow
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/FitWindow", false);
            }
            set
            {
                m_viewerPreferencesDictionary.SetBoolean("/FitWindow", value);
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether to position the document’s window in the center of the screen.
        /// </summary>
        public bool CenterWindow
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/CenterWindow", false);
            }
            set
            {
                m_viewerPreferencesDictionary.SetBoolean("/CenterWindow", value);
            }
        }

        /// <summary>
        /// Gets or sets a flag specifying whether the window’s title bar should display 
        /// the document title taken from the Title entry of the document information dictionary.
        /// </summary>
        public bool DisplayDocTitle
        {
            get
            {
                return m_viewerPreferencesDictionary.GetBoolean("/DisplayDocTitle", false);
            }
            set
            {
                m_viewerPreferencesDictionary.SetBoolean("/DisplayDocTitle", value);
            }
        }

        /// <summary>
        /// Gets or sets a value specifying how to display the document on exiting full-screen mode.
        /// </summary>
        public PDFDisplayMode NonFullScreenPageMode
        {
            get
            {
                PDFDisplayMode nonFullScreenPageMode = PDFDisplayMode.UseNone;
                try
                {
                    // The leading slash is removed before parsing; any unknown or malformed value
                    // falls back to UseNone because all errors are swallowed.
                    string pageModeName = m_viewerPreferencesDictionary.GetString("/NonFullScreenPageMode", "/UseNone").Substring(1);
                    nonFullScreenPageMode = (PDFDisplayMode)Enum.Parse(typeof(PDFDisplayMode), pageModeName, true);
                }
                catch { }
                return nonFullScreenPageMode;
            }
            set
            {
                // The entry is written only when the value changes, so setting UseNone on a
                // dictionary without the key adds nothing.
                if (this.NonFullScreenPageMode != value)
                {
                    m_viewerPreferencesDictionary.SetName("/NonFullScreenPageMode", "/" + value.ToString());
                }
            }
        }

        /// <summary>
        /// Gets or sets a value specifying the page scaling option 
        /// that shall be selected by the viewer when the viewer is presenting the document.
        /// </summary>
        public PDFPrintScaling PrintScaling
        {
            get
            {
                PDFPrintScaling scaling = PDFPrintScaling.AppDefault;
                try
                {
                    // A missing entry reads as AppDefault; unknown values also fall back to it
                    // because parse errors are swallowed.
                    string printScalingName = m_viewerPreferencesDictionary.GetString("/PrintScaling", "/AppDefault").Substring(1);
                    scaling = (PDFPrintScaling)Enum.Parse(typeof(PDFPrintScaling), printScalingName, true);
                }
                catch { }
                return scaling;
            }
            set
            {
                // Only a change is written, so an absent key stays absent when AppDefault is set.
                if (this.PrintScaling != value)
                {
                    m_viewerPreferencesDictionary.SetName("/PrintScaling", "/" + value.ToString());
                }
            }
        }
    }
}
