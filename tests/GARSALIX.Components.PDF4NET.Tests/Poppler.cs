using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using GARSALIX.Components.PDF4NET;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// Saves documents to temporary files and reads them back with poppler-utils.
	/// </summary>
	internal static class Poppler
	{
		internal static string Save(PDFDocument document)
		{
			string path = Path.Combine(Path.GetTempPath(), "pdf4net-" + Guid.NewGuid().ToString("N") + ".pdf");
			document.Save(path);
			return path;
		}

		internal static string Run(string tool, string arguments)
		{
			ProcessStartInfo info = new ProcessStartInfo(tool, arguments);
			info.UseShellExecute = false;
			info.RedirectStandardOutput = true;
			info.RedirectStandardError = true;
			using (Process process = Process.Start(info))
			{
				string output = process.StandardOutput.ReadToEnd();
				string errors = process.StandardError.ReadToEnd();
				process.WaitForExit();
				if (process.ExitCode != 0 || errors.Contains("Error"))
					throw new InvalidOperationException(tool + " failed: " + errors);
				return output;
			}
		}

		internal static string Text(string path)
		{
			return Run("pdftotext", "-layout \"" + path + "\" -");
		}

		/// <summary>Words of a page with their boxes, in points from the top-left corner.</summary>
		internal static List<Tuple<string, double, double, double, double>> Words(string path, int page)
		{
			string html = Run("pdftotext", string.Format("-bbox -f {0} -l {0} \"{1}\" -", page, path));
			List<Tuple<string, double, double, double, double>> words = new List<Tuple<string, double, double, double, double>>();
			foreach (Match m in Regex.Matches(html, "<word xMin=\"([^\"]+)\" yMin=\"([^\"]+)\" xMax=\"([^\"]+)\" yMax=\"([^\"]+)\">([^<]*)</word>"))
				words.Add(Tuple.Create(m.Groups[5].Value, D(m.Groups[1].Value), D(m.Groups[2].Value), D(m.Groups[3].Value), D(m.Groups[4].Value)));
			return words;
		}

		private static double D(string s)
		{
			return double.Parse(s, CultureInfo.InvariantCulture);
		}

		/// <summary>Renders a page at 72 dpi (one pixel a point) and returns [x, y] = RGB.</summary>
		internal static int[,] Render(string path, int page)
		{
			string ppm = Path.ChangeExtension(path, null) + "-render";
			Run("pdftoppm", string.Format("-r 72 -f {0} -l {0} -singlefile \"{1}\" \"{2}\"", page, path, ppm));
			byte[] data = File.ReadAllBytes(ppm + ".ppm");
			int pos = 0;
			string[] header = new string[4];
			for (int i = 0; i < 4; i++)
			{
				while (char.IsWhiteSpace((char)data[pos])) pos++;
				int start = pos;
				while (!char.IsWhiteSpace((char)data[pos])) pos++;
				header[i] = System.Text.Encoding.ASCII.GetString(data, start, pos - start);
			}
			pos++;
			int width = int.Parse(header[1]), height = int.Parse(header[2]);
			int[,] pixels = new int[width, height];
			for (int y = 0; y < height; y++)
				for (int x = 0; x < width; x++, pos += 3)
					pixels[x, y] = (data[pos] << 16) | (data[pos + 1] << 8) | data[pos + 2];
			return pixels;
		}
	}
}
