/*
 * Runs JSONCleaner.exe under Mono as a separate process and checks what it does. Clean writes the
 * input to a temporary file, passes that path with any flags and reads the file back, because the
 * tool rewrites the file in place. Run returns only what the tool printed.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace JSONCleaner.Tests
{
    public class JSONCleanerTests
    {
        private static string Run(params string[] args)
        {
            var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JSONCleaner.exe");
            var info = new ProcessStartInfo("mono", "\"" + exe + "\" " + string.Join(" ", args))
            {
                UseShellExecute = false,
                RedirectStandardOutput = true
            };
            using (var process = Process.Start(info))
            {
                // Standard output is read to its end before waiting, so the child never blocks on
                // a full pipe; the wait fails the test if the tool runs past 30 seconds.
                var output = process.StandardOutput.ReadToEnd();
                Assert.True(process.WaitForExit(30000));
                return output;
            }
        }

        private static string Clean(string content, params string[] flags)
        {
            var path = Path.GetTempFileName();
            File.WriteAllText(path, content);
            // The printed output is dropped here, and only the rewritten file is compared.
            Run("\"" + path + "\" " + string.Join(" ", flags));
            var result = File.ReadAllText(path);
            File.Delete(path);
            return result;
        }

        [Fact]
        public void CleansTheFileInPlace()
        {
            // Without flags, empty objects, arrays and strings go with their commas, line breaks
            // and tabs vanish, and a run of spaces after a colon shrinks to one.
            var json = "{\n\t\"a\": [1, {}, []],\n\t\"b\": [{}],\n\t\"c\": [{\"x\":    1}, ],\n\t\"d\": [\"v\", \"\"]\n}";
            Assert.Equal("{\"a\": [1],\"b\": [],\"c\": [{\"x\": 1}],\"d\": [\"v\"]}", Clean(json));
            Assert.Equal("{\"s\": \"a  \\\"  b\"}", Clean("{\"s\":   \"a  \\\"  b\"}"));
        }

        [Fact]
        public void FlagsKeepLineBreaksAndEmptyStrings()
        {
            // -s keeps empty strings, and -l keeps line breaks with the tabs after them.
            Assert.Equal("[\"v\", \"\"]", Clean("[\"v\", \"\"]", "-s"));
            Assert.Equal("[1,\n\t2]", Clean("[1, {},\n\t2]", "-l"));
            Assert.Equal("[\"v\", \"\"]\n", Clean("[\"v\", \"\"]\n", "-s", "-l"));
        }

        [Fact]
        public void EmptyInputsAreLeftAlone()
        {
            Assert.Equal("", Clean(""));
            // No arguments prints nothing, while an empty path prints the error message.
            Assert.Equal("", Run());
            Assert.Equal("File path can't be null", Run("\"\"").Trim());
        }
    }
}
