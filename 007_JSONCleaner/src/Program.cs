/*
 * Strips empty arrays, objects and strings and extra whitespace from a JSON text file in place,
 * using regex rewrites rather than a parser. Main reads the path and flags into Options,
 * RunOptions reads the file, runs Clean five times and overwrites the same file. Clean's
 * replacements run in a fixed order, so one step can expose work for a later step or pass.
 */
using System;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace JSONCleaner
{
    class Program
    {
        public class Options
        {
            public string FilePath { get; set; }
            public bool KeepLineBreaks { get; set; }
            public bool KeepEmptyStrings { get; set; }
        }

        static void Main(string[] args)
        {
            if (args.Length == 0)
            {
                return;
            }

            // Parse Args
            var options = new Options();
            options.FilePath = args[0];
            // Flags are found anywhere in args, including args[0], which is also always taken as
            // the path.
            options.KeepLineBreaks = args.Contains("-l");
            options.KeepEmptyStrings = args.Contains("-s");

            // On Drop File Input
            RunOptions(options);
        }

        private static void RunOptions(Options options)
        {
            if (string.IsNullOrEmpty(options.FilePath))
            {
                Console.WriteLine("File path can't be null");
                return;
            }

            var content = File.ReadAllText(options.FilePath);

            if (string.IsNullOrEmpty(content))
            {
                return;
            }

            // Let's try 5 times (Too lazy to build a recursive function)
            for (int index = 0; index < 5; index++)
            {
                // Repeated passes catch empties that appear only after an earlier rewrite: [1,
                // [{}]] becomes [1, []] on pass one and [1] on pass two.
                content = Clean(content, options);
            }

            // Write Back the file
            File.WriteAllText(options.FilePath, content);
        }

        private static string Clean(string content, Options options)
        {
            // Remove something like Lala,{} ,[], or {},
            var noEmptyElementsRegex = new Regex(@",\s*({}|\[\])");
            // Only elements preceded by a comma are removed, so [{}, {}] becomes [{}], which the
            // next rule turns into [].
            content = noEmptyElementsRegex.Replace(content, "");
            // Remove Brackets with only empty object something like [{}]
            var emptyBracket = new Regex(@"\[\s*{}\s*\]");
            content = emptyBracket.Replace(content, "[]");

            // Remove Excess Space (2 or more spaces), strings are kept as they are
            var spaceRegex = new Regex(@"(""(?:[^""\\]|\\.)*"")| {2,}");
            // Quoted strings, escapes included, are matched first and returned unchanged, so only
            // runs of spaces outside strings shrink to one.
            content = spaceRegex.Replace(content, match => match.Groups[1].Success ? match.Value : " ");

            // Replace lost Brackets
            var closingBracketRegex = new Regex(@"\}\s*,\s*\]");
            content = closingBracketRegex.Replace(content, "}]");

            // Remove Empty Strings
            if (options.KeepEmptyStrings == false)
            {
                var emptyStringRegex = new Regex(@",\s*""\s*""");
                content = emptyStringRegex.Replace(content, "");

                var singleEmptyStringRegex = new Regex(@"\[""""\]");
                content = singleEmptyStringRegex.Replace(content, "[]");
            }

            // Keep Line Breaks
            if (options.KeepLineBreaks == false)
            {
                // Tabs and newlines are removed everywhere, inside strings too.
                var lineBreakRegex = new Regex(@"[\t\n\r]*");
                content = lineBreakRegex.Replace(content, "");
            }

            return content;
        }
    }
}
