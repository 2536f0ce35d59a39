/*
 * Finds the directory that holds the executing assembly once, caches it, and joins file names onto
 * it.
 */
namespace EvreRex.Common.Environment
{
	using System;
	using System.IO;
	using System.Reflection;

	public static class EnvironmentInformation
	{
		/// <summary>
		/// The empty string marks "not computed yet"; the first GetAppPath call fills it in.
		/// </summary>
		private static string appPath = string.Empty;

		public static string GetAppPath()
		{
			if (string.Empty.Equals(EnvironmentInformation.appPath))
			{
				Assembly executingAssembly = Assembly.GetExecutingAssembly();
				string codeBase = executingAssembly.GetName().CodeBase;
				// Off Windows CE the code base is a file URI.
				if (System.Environment.OSVersion.Platform != PlatformID.WinCE)
				{
					codeBase = new Uri(codeBase).LocalPath;
				}
				EnvironmentInformation.appPath = Path.GetDirectoryName(codeBase);
			}
			return EnvironmentInformation.appPath;
		}

		/// <summary>
		/// Path.Combine returns fileName unchanged when fileName is rooted.
		/// </summary>
		public static string CombineFilenameWidthAppPath(string fileName)
		{
			return Path.Combine(EnvironmentInformation.GetAppPath(), fileName);
		}
	}
}
