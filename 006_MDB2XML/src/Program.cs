/*
 * Entry point: passes the command-line arguments to Main.Run on a single-threaded apartment
 * thread.
 */
using System;

namespace MDB2XML
{
	internal static class Program
	{
		[STAThread]
		public static void Main(string[] args)
		{
			global::MDB2XML.Main.Run(args);
		}
	}
}
