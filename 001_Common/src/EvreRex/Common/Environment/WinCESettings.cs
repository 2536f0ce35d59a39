/*
 * Process-wide boolean switches, each a static field behind a plain get/set property with no
 * validation or change notification. The values last for the life of the application domain and
 * are shared by every caller.
 */
using System;

namespace EvreRex.Common.Environment
{
	
	public static class WinCESettings
	{
		/// <summary>
		/// CheckLEDInfo starts true; the other four switches start false.
		/// </summary>
		private static bool checkLedInfo = true;
		private static bool useManagedGradient = false;
		private static bool usePngLibrary = false;
		private static bool useAlphaBlendLibrary = false;
		private static bool disableGdiPlus = false;

		public static bool CheckLEDInfo
		{
			get
			{
				return checkLedInfo;
			}
            set
            {
				checkLedInfo = value;
            }

        }

        public static bool UseManagedGradient
        {
            get
            {
				return useManagedGradient;
            }
            set
            {
				useManagedGradient = value;
            }
        }

        public static bool UsePngLibrary
        {
            get
            {
				return usePngLibrary;
            }
            set
            {
				usePngLibrary = value;
            }
        }

        public static bool UseAlphaBlendLibrary
        {
            get
            {
				return useAlphaBlendLibrary;
            }
            set
            {
				useAlphaBlendLibrary = value;
            }
        }

        /// <summary>
        /// A new value affects only code that reads the property afterwards; nothing here reacts to
        /// the change.
        /// </summary>
        public static bool DisableGdiPlus
        {
            get
            {
				return disableGdiPlus;
            }
            set
            {
				disableGdiPlus = value;
            }
        }
    }
}
