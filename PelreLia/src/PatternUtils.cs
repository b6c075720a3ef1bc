/*
 * Reads a line-based pattern text file and exposes values found at fixed line positions.
 * LoadPattern reads the file, escapes double quotes and passes the text to ParseKosiPattern. That
 * method splits the text into lines, pads the result to 386 entries and fills in defaults.
 * LoadPattern then takes the name, the distances and three 30-line ranges, dropping blank entries.
 * The Is* properties compare those loaded values.
 */
using System;
using System.IO;
using System.Linq;

namespace PelreLia
{
	public class PatternUtils
	{
		#region Properties

		public int FileLines { get; private set; }
		
		public string PatternName { get; private set; }

		public int PatternDistance { get; private set; }

		public int DropBrushDistance { get; private set; }

		public string[] BufferSpeeds { get; private set; }

		public string[] MicsStream { get; private set; }
		
		public string[] TankSelections { get; private set; }

		/// <summary>
		/// Before LoadPattern runs, the array is null, the lifted comparison yields false, and so
		/// it reports a single tank.
		/// </summary>
		public bool IsDualTank => TankSelections?.Distinct().Count() > 1;

		public bool IsMultiMics => MicsStream?.Distinct().Count() > 1;
		
		public bool IsVariableBuff => BufferSpeeds?.Distinct().Count() > 1;

		public bool IsReverseDropBrush => PatternDistance != DropBrushDistance;

		#endregion
		
		public void LoadPattern(string file)
		{
			try
			{
				if (String.IsNullOrEmpty(file)) return;
				string fileContents = File.ReadAllText(file);

				//Replace quote characters with escaped quotes.
				fileContents = fileContents.Replace("\"", "\\\"");

				// Split the pattern file into an array of lines
				string[] patternarray = ParseKosiPattern(fileContents);

				// Opened file lines
				FileLines = patternarray.Length;

				// Pattern Name
				PatternName = patternarray[1];

				// Distance of pattern
				PatternDistance = Int32.Parse(patternarray[12]);
				// Only a blank line at index 250 falls back to PatternDistance, since missing
				// padded lines were already set to "0".
				DropBrushDistance = String.IsNullOrEmpty(patternarray[250]) ? PatternDistance : Int32.Parse(patternarray[250]);

				// Mics array
				MicsStream = new string[30];
				Array.Copy(patternarray, 256, MicsStream, 0, 30);
				MicsStream = MicsStream.Where(v => !String.IsNullOrEmpty(v)).ToArray();
				
				// Buffer Speed
				BufferSpeeds = new string[30];
				Array.Copy(patternarray, 286, BufferSpeeds, 0, 30);
				BufferSpeeds = BufferSpeeds.Where(v => !String.IsNullOrEmpty(v)).ToArray();
				
				// Tank Selections
				TankSelections =new string[30];
				Array.Copy(patternarray, 356, TankSelections, 0, 30);
				TankSelections = TankSelections.Where(v => !String.IsNullOrEmpty(v)).ToArray();
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		
		private string[] ParseKosiPattern(string kosiPattern)
		{
			if (kosiPattern.EndsWith("\n"))
				kosiPattern = kosiPattern.Substring(0, kosiPattern.Length - 1);
			if (kosiPattern.EndsWith("\r"))
				kosiPattern = kosiPattern.Substring(0, kosiPattern.Length - 1);

			string[] parse = kosiPattern.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
			// Padding guarantees indexes up to 385, the end of the 356-385 tank range, exist;
			// longer files stay unchanged.
			if (parse.Length < 386) Array.Resize(ref parse, 386);

			// Ensure (Dist_Buff) is not null
			if (String.IsNullOrEmpty(parse[255])) { parse[255] = "50"; }

			for (int i = 0; i < parse.Length; i++)
			{
				// Ensure all Null values are Zero.
				if (parse[i] == null || parse[i] == "" && i > 2 && i < 14) parse[i] = "0";
			}

			return parse;
		}
	}
}
