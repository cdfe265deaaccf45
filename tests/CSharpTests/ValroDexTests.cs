using System;
using System.Diagnostics;
using System.IO;
using ICSharpCode.SharpZipLib.Zip;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using Xunit;

namespace CSharpTests
{
    // ValroDex.exe is run as the jobs run it: a process with a command line, under mono.
    public class ValroDexTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "valrodex test " + Guid.NewGuid().ToString("N"));

        public ValroDexTests()
        {
            Directory.CreateDirectory(dir);
        }

        public void Dispose()
        {
            Directory.Delete(dir, true);
        }

        private static string Run(string args, string workDir = null)
        {
            string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ValroDex.exe");
            var psi = new ProcessStartInfo("mono", "\"" + exe + "\" " + args);
            psi.UseShellExecute = false;
            if (workDir != null)
                psi.WorkingDirectory = workDir;
            psi.RedirectStandardOutput = true;
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process p = Process.Start(psi))
            {
                string output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return output;
            }
        }

        private string MakeZip()
        {
            string zip = Path.Combine(dir, "job.zip");
            using (var zs = new ZipOutputStream(File.Create(zip)))
            {
                zs.PutNextEntry(new ZipEntry("sub/data.txt"));
                byte[] data = System.Text.Encoding.ASCII.GetBytes("a,b,c");
                zs.Write(data, 0, data.Length);
            }
            return zip;
        }

        private string MakeWorkbook()
        {
            string xls = Path.Combine(dir, "report.xls");
            var wb = new HSSFWorkbook();
            ISheet sheet = wb.CreateSheet("Report1");
            wb.CreateSheet("Other");
            string[] lines = { "Sales report", "printed today", "Region", "North", "South" };
            for (int i = 0; i < lines.Length; i++)
                sheet.CreateRow(i).CreateCell(0).SetCellValue(lines[i]);
            using (FileStream fs = File.Create(xls))
                wb.Write(fs);
            return xls;
        }

        [Fact]
        public void Unzip_ExtractsUnderTheNewNameAndDeletesTheZip()
        {
            string zip = MakeZip();
            string dest = Path.Combine(dir, "out");
            Run("--cmd=UNZIP --file=\"" + zip + "\" --uzfn=report.csv --delzipfile=True --destfolder=\"" + dest + "\"");

            // The entry's folder is dropped and its own extension is kept.
            Assert.Equal("a,b,c", File.ReadAllText(Path.Combine(dest, "report.txt")));
            Assert.False(File.Exists(zip));
        }

        [Fact]
        public void Unzip_OfABareFileName_ExtractsBesideIt_AndKeepsTheZipWhenAnEntryFails()
        {
            string zip = MakeZip();
            Run("--cmd=UNZIP --file=job.zip --delzipfile=True", dir);
            Assert.Equal("a,b,c", File.ReadAllText(Path.Combine(dir, "data.txt")));
            Assert.False(File.Exists(zip));

            // A folder where the entry's file should go makes the entry fail: the zip is the only copy.
            MakeZip();
            string dest = Path.Combine(dir, "out");
            Directory.CreateDirectory(Path.Combine(dest, "data.txt"));
            Run("--cmd=UNZIP --file=\"" + zip + "\" --delzipfile=True --destfolder=\"" + dest + "\"");
            Assert.True(File.Exists(zip));
        }

        [Fact]
        public void Excel_RenamesTheFirstSheetAndRemovesItsTopLines()
        {
            string xls = MakeWorkbook();
            Run("--cmd=EXCEL --file=\"" + xls + "\" --sheetname=Data --removelines=2");

            IWorkbook wb;
            using (FileStream fs = File.OpenRead(xls))
                wb = new HSSFWorkbook(fs);
            ISheet sheet = wb.GetSheetAt(0);
            Assert.Equal("Data", sheet.SheetName);
            Assert.Equal("Other", wb.GetSheetAt(1).SheetName);
            Assert.Equal(2, sheet.LastRowNum);
            Assert.Equal("Region", sheet.GetRow(0).GetCell(0).StringCellValue);
            Assert.Equal("South", sheet.GetRow(2).GetCell(0).StringCellValue);
        }

        [Fact]
        public void Excel_LeavesAFileThatIsNoWorkbookAsItWas()
        {
            string bad = Path.Combine(dir, "bad.xls");
            File.WriteAllText(bad, "not a workbook");
            Run("--cmd=EXCEL --file=\"" + bad + "\" --removelines=1");
            Assert.Equal("not a workbook", File.ReadAllText(bad));
        }

        [Fact]
        public void WrongCommandLine_PrintsTheMessageAndDoesNoWork()
        {
            Assert.Contains("Valid command lines parameters:", Run(""));

            string zip = MakeZip();
            string dest = Path.Combine(dir, "out");
            string output = Run("--cmd=COPY --file=\"" + zip + "\" --destfolder=\"" + dest + "\"");
            Assert.Contains("Invalid command given", output);
            Assert.False(Directory.Exists(dest));
            Assert.Contains("cannot be empty", Run("--cmd=UNZIP --file="));
        }
    }
}
