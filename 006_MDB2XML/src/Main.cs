/*
 * Reads command-line arguments as alternating key and value pairs, then calls Generate with the
 * ACE provider and sets exit code 1 on failure.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.IO;

namespace MDB2XML
{
	[StandardModule]
	internal sealed class Main
	{
		[STAThread]
		public static void Run(string[] cmdArgs)
		{
			try
			{
				if (cmdArgs.Length > 0)
				{
					TextReader textReader = null;
					string key = null;
					int position = 1;
					string queryString = "";
					string mdbSource = "";
					string destination = "";
					foreach (string argument in cmdArgs)
					{
						// Odd positions are keys and even positions are values, so "-mdb a.mdb
						// --xml out.xml" yields mdb=a.mdb and xml=out.xml once the dashes are
						// trimmed.
						if (position % 2 == 1)
						{
							key = argument.Trim('-');
						}
						else
						{
							// Keys match case-sensitively, unknown keys drop their value, and a
							// repeated key keeps its last value.
							if (Operators.CompareString(key, "fquery", false) == 0)
							{
								// The fquery value is a file path, and the whole text of that file
								// becomes the query.
								textReader = File.OpenText(argument);
								queryString = textReader.ReadToEnd();
								textReader.Close();
							}
							else if (Operators.CompareString(key, "mdb", false) == 0)
							{
								mdbSource = argument;
							}
							else if (Operators.CompareString(key, "xml", false) == 0)
							{
								destination = argument;
							}
						}
						position++;
					}
					// A false result or any exception, such as a missing query file, ends the run with exit code 1.
					if (!MDB2XML.Generate(queryString, mdbSource, destination, MDB2XML.Provider_Type.Microsoft_ACE_OLEDB_12))
					{
						Environment.ExitCode = 1;
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Environment.ExitCode = 1;
				ProjectData.ClearProjectError();
			}
		}
	}
}
