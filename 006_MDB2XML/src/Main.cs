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
					string item = null;
					int num = 1;
					string text = "";
					string text2 = "";
					string destination = "";
					string[] array2 = cmdArgs;
					for (int num5 = 0; num5 < array2.Length; num5++)
					{
						string text3 = array2[num5];
						// Arguments come in pairs: odd positions (counting from 1) are keys with
						// leading and trailing dashes trimmed, even positions are values. A
						// trailing key with no value is ignored.
						if (num % 2 == 1)
						{
							item = text3.Trim(new char[1]
							{
								'-'
							});
						}
						else
						{
							string expression = text3;
							string text4 = item;
							// Binary comparison, so keys are case-sensitive, and unknown keys are
							// skipped.
							if (Operators.CompareString(text4, "fquery", false) == 0)
							{
								textReader = File.OpenText(expression);
								text = textReader.ReadToEnd();
								textReader.Close();
							}
							else if (Operators.CompareString(text4, "mdb", false) == 0)
							{
								text2 = expression;
							}
							else if (Operators.CompareString(text4, "xml", false) == 0)
							{
								destination = expression;
							}
						}
						num++;
					}
					// A false result or any exception, such as a missing query file, ends the run with exit code 1.
					if (!MDB2XML.Generate(text, text2, destination, MDB2XML.Provider_Type.Microsoft_ACE_OLEDB_12))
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
