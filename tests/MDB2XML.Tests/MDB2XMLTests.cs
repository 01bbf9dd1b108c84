/*
 * Runs MDB2XML.exe under Mono against Access databases in the shared data folder and reads back
 * the XML it writes. Export gives each run its own temporary folder for the query file and the
 * output path. It requires exit code 0 exactly when the XML file exists and 1 otherwise, and no
 * exception text on standard error. Read loads the file with its inline schema, so column types
 * can be checked. A null from Export is how the tests see that no file was left.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace MDB2XML.Tests
{
    public class MDB2XMLTests
    {
        private static readonly string Data = FindData();

        private static string FindData()
        {
            // Climbs from the test binaries until a folder holds Scientific.sln; the data folder
            // is its sibling shared/data, so the tests must be built somewhere below that
            // solution.
            var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (!File.Exists(Path.Combine(dir.FullName, "Scientific.sln")))
                dir = dir.Parent;
            return Path.Combine(dir.FullName, "..", "shared", "data");
        }

        // Writes the query file, runs MDB2XML.exe under Mono with the given key prefix and returns the XML path
        // (or null when no file was left, which the exit code 1 reports).
        private static string Export(string query, string mdb, string xmlKey = "--xml", string dashes = "--")
        {
            // A fresh folder per call keeps runs from seeing each other's query or output files.
            var dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            var sql = Path.Combine(dir, "q.sql");
            var xml = Path.Combine(dir, "out.xml");
            // A null query leaves q.sql unwritten, so the tool is pointed at a file that does not
            // exist.
            if (query != null)
                File.WriteAllText(sql, query);
            var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MDB2XML.exe");
            // The dashes prefix goes on the fquery and mdb keys only, and xmlKey is passed
            // verbatim. That lets a test slip extra pairs in front of it or change its case.
            var args = string.Format("\"{0}\" {1}fquery \"{2}\" {1}mdb \"{3}\" {4} \"{5}\"",
                exe, dashes, sql, Path.Combine(Data, mdb), xmlKey, xml);
            var info = new ProcessStartInfo("mono", args) { UseShellExecute = false, RedirectStandardError = true };
            using (var process = Process.Start(info))
            {
                var error = process.StandardError.ReadToEnd();
                Assert.True(process.WaitForExit(30000));
                Assert.Equal(File.Exists(xml) ? 0 : 1, process.ExitCode);
                Assert.DoesNotContain("Exception", error);
            }
            return File.Exists(xml) ? xml : null;
        }

        private static DataTable Read(string xml)
        {
            var dataSet = new DataSet();
            // ReadSchema takes the column types from the schema written into the file, not from
            // guessing at the values.
            dataSet.ReadXml(xml, XmlReadMode.ReadSchema);
            return dataSet.Tables[0];
        }

        [Fact]
        public void WritesTheQueryResultWithItsSchema()
        {
            var table = Read(Export("SELECT ShipperID, CompanyName FROM Shippers WHERE ShipperID > 1", "nwind.mdb"));
            Assert.Equal(typeof(int), table.Columns["ShipperID"].DataType);
            Assert.Equal(typeof(string), table.Columns["CompanyName"].DataType);
            Assert.Equal(2, table.Rows.Count);
            Assert.Equal(2, table.Rows[0]["ShipperID"]);
            Assert.Equal("United Package", table.Rows[0]["CompanyName"]);
            Assert.Equal("Federal Shipping", table.Rows[1]["CompanyName"]);
        }

        [Fact]
        public void ReadsAJet4Database()
        {
            var table = Read(Export("SELECT IDCol, DateTimeCol, ShortTextCol FROM DateTest WHERE IDCol = 1",
                "DateTestDatabase.mdb"));
            Assert.Equal(new DateTime(2021, 12, 2), table.Rows[0]["DateTimeCol"]);
            Assert.Equal("Hello", table.Rows[0]["ShortTextCol"]);
        }

        [Fact]
        public void KeysComeInPairsWithDashesTrimmedAndMatchExactly()
        {
            // With one dash everywhere, the unknown pair "-other x" is passed over and "-xml"
            // still names the output.
            Assert.NotNull(Export("SELECT ShipperID FROM Shippers", "nwind.mdb", "-other x -xml", "-"));
            // An upper-case key does not match, so no file is written and the exit code must be 1.
            Assert.Null(Export("SELECT ShipperID FROM Shippers", "nwind.mdb", "--XML"));
        }

        [Fact]
        public void FailuresLeaveNoFile()
        {
            Assert.Null(Export(null, "nwind.mdb"));
            Assert.Null(Export("SELECT * FROM NoSuchTable", "nwind.mdb"));
        }
    }
}
