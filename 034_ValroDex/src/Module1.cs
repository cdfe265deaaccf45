/*
 * Runs one command-line job over a file. Main clears the previous log, turns the arguments into a
 * CommandParameters object through Parse, and hands it to DoExcelWork or DoUnzipWork according to
 * the command. DoExcelWork edits the first sheet of an .xls workbook with NPOI and writes it back
 * over the same file. DoUnzipWork extracts a .zip archive with SharpZipLib, optionally renaming
 * the output and deleting the archive. Each step reports through TraceLog, which reopens the log
 * file on every call. Parse errors and exceptions caught in Main go to the console together with
 * the usage text.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using ValroDex;
using ValroDex.My;

namespace ValroDex
{
    /// <summary>
    /// Entry point for the batch tool. Every stage writes its progress to ValroDex.log beside the
    /// executable, so failures show up in the log rather than as exit codes.
    /// </summary>
    sealed class Module1
    {
        
        /// <summary>
        /// Usage text built at the start of Main; it is printed when the command line is empty and
        /// appended to any exception message Main catches.
        /// </summary>
        public static string CommandsMessage;
        [STAThreadAttribute]
        public static void Main()
        {
            string tmpCommandLine;
            CommandParameters cmds;
            string nl = "\r\n";
            string logpath;
            // BaseDirectory is the executable's folder; a backslash is added when missing so the
            // log name can be appended directly, the same way TraceLog builds its path.
            logpath = AppDomain.CurrentDomain.BaseDirectory;
            if (!((logpath.Substring(logpath.Length - 1)) == @"\"))
            {
                logpath = logpath + @"\";
            }

            // The log is removed at each start so it holds only this run's entries; if deletion
            // fails the exception is ignored and TraceLog keeps appending to the old file.
            if (File.Exists(logpath + "ValroDex.log") == true)
            {
                try
                {
                    File.Delete(logpath + "ValroDex.log");
                }
                catch (Exception ex)
                {
                }
            }
            CommandsMessage = "";
            CommandsMessage = CommandsMessage + "Valid command lines parameters:" + nl + nl;
            CommandsMessage = CommandsMessage + "--cmd=<cmd>                      : Command to perform. Valid commands are UNZIP or EXCEL" + nl;
            CommandsMessage = CommandsMessage + "--file=<filename>                : Either the path and file name to a .zip file or .xls file" + nl;
            CommandsMessage = CommandsMessage + "--uzfn=<unzipped filename>       : Rename the unzipped file to this name (no path only file name)" + nl;
            CommandsMessage = CommandsMessage + "--delzipfile=<True or False>     : Delete zip file after unzip (default False)" + nl;
            CommandsMessage = CommandsMessage + "--destfolder=<unzip to folder>   : directory to unzip file to (only used when -cmd is UNZIP" + nl;
            CommandsMessage = CommandsMessage + "--sheetname=<sheet name>         : If given, the first sheet in the Excel file will be renamed to this" + nl;
            CommandsMessage = CommandsMessage + "--removelines=<a number>         : Number of lines to remove from the top of the first Excel sheet" + nl + nl;

            try
            {
                // Interaction.Command returns everything after the program name as one string,
                // which Parse splits itself.
                tmpCommandLine = Interaction.Command();
                if (tmpCommandLine == null)
                    tmpCommandLine = "";
                // With no arguments the usage text is shown and EndApp ends the process here, so
                // Parse is never reached.
                if (tmpCommandLine.Trim() == "")
                {
                    Console.WriteLine(CommandsMessage);
                    Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
                }
                cmds = Parse(tmpCommandLine);
                if (cmds != null)
                {
                    // Parse collects every problem in ErrorMessage; work starts only when that
                    // stays empty.
                    if (cmds.ErrorMessage == "")
                    {
                        // A command line without --cmd leaves Command at NONE, and then neither
                        // branch runs and nothing is printed.
                        if (cmds.Command == CommandParameters.Commands.EXCEL)
                        {
                            DoExcelWork(cmds);
                        }
                        if (cmds.Command == CommandParameters.Commands.UNZIP)
                        {
                            DoUnzipWork(cmds);
                        }
                    }
                    else
                    {
                        Console.WriteLine(cmds.ErrorMessage);
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message + "\r\n\r\n" + CommandsMessage);
            }
        }

        /// <summary>
        /// Renames the first sheet of the workbook and removes lines from its top, then saves the
        /// workbook over the same file. Errors are logged, never thrown.
        /// </summary>
        private static void DoExcelWork(CommandParameters cmds)
        {
            NPOI.SS.UserModel.IWorkbook wb = null;
            NPOI.SS.UserModel.ISheet sheet;
            NPOI.SS.UserModel.IRow row;
            FileStream fs = null;
            int i;
            int last;
            try
            {
                // An empty or blank file name returns without a log entry; Parse already reports
                // an empty --file value as an error.
                if (cmds.FileName == null)
                    cmds.FileName = "";
                if (cmds.FileName.Trim() == "")
                {
                    // filename required
                    return;
                }
                if (System.IO.File.Exists(cmds.FileName) == false)
                {
                    TraceLog("Excel file not found: " + cmds.FileName);
                    return;
                }

                TraceLog("Opening Excel file: " + cmds.FileName);
                // HSSFWorkbook reads the whole binary .xls workbook into memory, so the read
                // stream can be closed at once; that matters because the same file is recreated
                // for writing further down.
                fs = File.OpenRead(cmds.FileName);
                wb = new NPOI.HSSF.UserModel.HSSFWorkbook(fs);
                fs.Close();
                fs = null;
                // Only the first sheet, index 0, is renamed or trimmed; the other sheets are
                // written back as loaded.
                sheet = wb.GetSheetAt(0);
                if (cmds.SheetName == null)
                    cmds.SheetName = "";
                if (cmds.SheetName.Trim() != "")
                {
                    TraceLog("Renaming sheet " + sheet.SheetName + " to " + cmds.SheetName);
                    wb.SetSheetName(0, cmds.SheetName);
                }

                // A count of zero or less skips the row removal entirely.
                if (cmds.RemoveFirstXLines > 0)
                {
                    TraceLog("Removing the first " + Conversions.ToString(cmds.RemoveFirstXLines) + " lines");
                    // Rows 0 to count-1 are emptied; GetRow returns null for rows that never
                    // existed, and those are skipped.
                    for (i = 0; i < cmds.RemoveFirstXLines; i++)
                    {
                        row = sheet.GetRow(i);
                        if (row != null)
                        {
                            sheet.RemoveRow(row);
                        }
                    }

                    // The lines below the removed ones move up to the top of the sheet, and the
                    // rows they leave empty at the bottom go.
                    last = sheet.LastRowNum;
                    // Example with 2 lines removed and LastRowNum 9: rows 2..9 move up to 0..7,
                    // and the loop below then removes whatever row objects remain at 8 and 9. When
                    // LastRowNum is below the count, no rows lie past the removed range and
                    // nothing is shifted.
                    if (last >= cmds.RemoveFirstXLines)
                    {
                        sheet.ShiftRows(cmds.RemoveFirstXLines, last, -cmds.RemoveFirstXLines);
                        for (i = last - cmds.RemoveFirstXLines + 1; i <= last; i++)
                        {
                            row = sheet.GetRow(i);
                            if (row != null)
                            {
                                sheet.RemoveRow(row);
                            }
                        }
                    }
                }

                // File.Create truncates the original file before the workbook is written into it.
                fs = File.Create(cmds.FileName);
                wb.Write(fs);
                TraceLog("Saved Excel file: " + cmds.FileName);
            }
            catch (Exception ex)
            {
                TraceLog("EXCEPTION in DoExcelWork: " + ex.Message);
            }
            finally
            {
                // Closes whichever stream is still open, the read stream if loading failed or the
                // write stream after saving, and then the workbook.
                if (fs != null)
                {
                    fs.Close();
                    fs = null;
                }

                if (wb != null)
                {
                    wb.Close();
                }
            }
        }

        /// <summary>
        /// Lists the table names the Jet OLE DB provider reports for an Excel file, one per schema
        /// row. Returns null when the schema table is null, when it has no rows (the array is then
        /// never created and the loop does not run), or when opening or reading throws.
        /// </summary>
        private static string[] GetExcelSheetNames(string excelFile)
        {
            string[] sheetNames = default;
            OleDbConnection objConn = null;
            DataTable dt = null;

            try
            {
                // Connection String for the given Excel file.
                string connString = "Provider=Microsoft.Jet.OLEDB.4.0;" +
                  "Data Source=" + excelFile + ";Extended Properties=Excel 3.0;";
                // Create connection object by using the preceding connection string.
                objConn = new OleDbConnection(connString);
                // Open connection with the database.
                objConn.Open();
                // Get the data table containig the schema
                dt = objConn.GetOleDbSchemaTable(
                  OleDbSchemaGuid.Tables,
                  null);
                if (dt == null)
                {
                    return null;
                }

                if (dt.Rows.Count > 0)
                {
                    sheetNames = new string[dt.Rows.Count];
                }

                int j = 0;
                foreach (DataRow row in dt.Rows)
                {
                    // TABLE_NAME is the column of the OLE DB Tables schema that holds each table's
                    // name.
                    sheetNames[j] = row["TABLE_NAME"].ToString();
                    j = j + 1;
                }

                return sheetNames;
            }
            catch (Exception ex)
            {
                sheetNames = null;
            }
            finally
            {
                // Clean up
                if (objConn != null)
                {
                    // This cleanup also runs after the early return for a null schema table.
                    objConn.Close();
                    objConn.Dispose();
                }

                if (dt != null)
                {
                    dt.Dispose();
                }
            }

            return sheetNames;
        }



        /// <summary>
        /// Calls Marshal.ReleaseComObject until the wrapper's reference count reaches zero, giving
        /// up once more than 1000 releases still leave a positive count. Any exception, such as
        /// from passing an object that is not a COM wrapper, is ignored, and the caller's variable
        /// is set to null through the ref parameter in every case.
        /// </summary>
        private static void ReleaseComObject(ref object Reference)
        {
            int i = 0;
            try
            {
                while (System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0)
                {
                    i = i + 1;
                    if (i > 1000)
                    {
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
            }
            finally
            {
                Reference = null;
            }
        }

        /// <summary>
        /// Extracts every file entry of the zip named by --file into one folder, optionally
        /// renaming the output and deleting the archive afterwards; failures are logged, not
        /// thrown.
        /// </summary>
        private static void DoUnzipWork(CommandParameters cmds)
        {
            int intSize;
            string outdir;
            string outFilepath;
            string fileName;
            string extension;
            string outputDirPath;
            ICSharpCode.SharpZipLib.Zip.ZipInputStream zipStream = null;
            ICSharpCode.SharpZipLib.Zip.ZipEntry zipEntry = null;
            FileStream write = null;
            string tmpFile;
            bool entryFailed = false;
            outdir = "";
            outputDirPath = "";
            outFilepath = "";
            fileName = "";
            intSize = 2048;
            tmpFile = "";
            try
            {
                if (cmds.FileName == null)
                    cmds.FileName = "";
                if (cmds.FileName.Trim() == "")
                {
                    // filename required
                    return;
                }
                if (cmds.DestinationFolder == null)
                    cmds.DestinationFolder = "";
                // A non-empty destination folder is created here if needed; if creating it throws,
                // the outer handler logs it and the whole unzip ends.
                if (cmds.DestinationFolder.Trim() != "")
                {
                    if (!System.IO.Directory.Exists(cmds.DestinationFolder))
                    {
                        System.IO.Directory.CreateDirectory(cmds.DestinationFolder);
                        TraceLog("Created destination folder: " + cmds.DestinationFolder);
                    }
                    else
                    {
                        TraceLog("Destination folder already existed at: " + cmds.DestinationFolder);
                    }
                }
                else
                {
                    TraceLog("Destination folder variable is empty");
                }

                // If the archive does not exist nothing further happens, and no entry is logged
                // for it.
                if (System.IO.File.Exists(cmds.FileName) == true)
                {
                    TraceLog("cmds.FileName exists: " + cmds.FileName);
                    // Files go next to the archive unless a destination folder was given and
                    // exists. For a bare name such as a.zip GetDirectoryName returns an empty
                    // string, so output then lands in the current directory.
                    outputDirPath = System.IO.Path.GetDirectoryName(cmds.FileName);
                    if (cmds.DestinationFolder.Trim() != "" && System.IO.Directory.Exists(cmds.DestinationFolder))
                    {
                        outputDirPath = cmds.DestinationFolder;
                    }

                    // The empty check guards the Substring call, since Length - 1 would be -1 on
                    // an empty path.
                    if (outputDirPath != "" && !(outputDirPath.Substring(outputDirPath.Length - 1) == @"\"))
                    {
                        outputDirPath = outputDirPath + @"\";
                    }

                    TraceLog("Output folder = " + outputDirPath);
                    TraceLog("Initializing ZipLib...");
                    // ZipInputStream reads entries one after another; each GetNextEntry positions
                    // the stream at that entry's data, so Read below returns only the current
                    // entry's bytes.
                    zipStream = new ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(cmds.FileName));
                    while ((zipEntry = zipStream.GetNextEntry()) is object)
                    {
                        // The entry's folder part is only logged; every file is written straight
                        // into outputDirPath, so the archive's folder structure is flattened and
                        // same-named files from different folders overwrite each other.
                        outdir = System.IO.Path.GetDirectoryName(zipEntry.Name);
                        fileName = System.IO.Path.GetFileName(zipEntry.Name);
                        extension = System.IO.Path.GetExtension(zipEntry.Name);
                        TraceLog("Zip entry found: " + outdir + " & " + fileName);
                        // Folder entries have no file name part and are skipped.
                        if (fileName != string.Empty)
                        {
                            if (cmds.UnzippedFileName == null)
                                cmds.UnzippedFileName = "";
                            // With --uzfn the given base name is joined to the entry's own
                            // extension: uzfn=report.txt and an entry data/x.csv give
                            // outputDirPath + report.csv. All entries sharing an extension then
                            // map to the same path, each later one overwriting the earlier.
                            if (cmds.UnzippedFileName.Trim() != "")
                            {
                                fileName = outputDirPath + System.IO.Path.GetFileNameWithoutExtension(cmds.UnzippedFileName) + extension;
                            }
                            else
                            {
                                fileName = outputDirPath + fileName;
                            }

                            TraceLog("Writing Zip entry to: " + fileName);

                            try
                            {
                                TraceLog("     Initializing Stream Writer");
                                // File.Create overwrites any existing file at that path.
                                write = File.Create(fileName);
                                intSize = 2048;
                                var data = new byte[intSize];
                                // Copies in 2048-byte chunks until Read returns 0 at the end of
                                // the current entry.
                                while (true)
                                {
                                    intSize = zipStream.Read(data, 0, data.Length);
                                    if (intSize <= 0)
                                    {
                                        break;
                                    }

                                    write.Write(data, 0, intSize);
                                }

                                TraceLog("     Done Writing");
                            }
                            catch (Exception ex)
                            {
                                TraceLog("EXCEPTION at WriterEx: " + ex.Message);
                                // The failure is logged and extraction goes on with the next
                                // entry.
                                entryFailed = true;
                            }
                            finally
                            {
                                if (write is object)
                                {
                                    write.Flush();
                                    write.Close();
                                    write.Dispose();
                                    write = null;
                                }
                            }
                        }
                    }

                    // The archive is closed here, before the delete step, because the file stays
                    // open through this stream until then.
                    if (zipStream is object)
                    {
                        zipStream.Close();
                        zipStream.Dispose();
                        zipStream = null;
                    }

                    TraceLog("DeleteZipFile = " + Conversions.ToString(cmds.DeleteZipFile));
                    // The archive is kept if any entry failed to extract.
                    if (cmds.DeleteZipFile == true && !entryFailed)
                    {
                        try
                        {
                            if (System.IO.File.Exists(cmds.FileName) == true)
                            {
                                TraceLog("Deleting: " + cmds.FileName);
                                System.IO.File.Delete(cmds.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            TraceLog("EXCEPTION Deleting: " + ex.Message);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Also catches failures from the folder checks and from opening the archive; the
                // archive stream is not closed on this path.
                TraceLog("EXCEPTION in DoUnzipWork: " + ex.Message);
            }
        }



        /// <summary>
        /// Turns the raw command line into CommandParameters. Keys are matched without regard to
        /// case, a repeated key overwrites the earlier value, and problems are collected in
        /// ErrorMessage rather than thrown. An exception during parsing is printed and logged, and
        /// the partly filled object is still returned.
        /// </summary>
        public static CommandParameters Parse(string CommandLine)
        {
            CommandParameters cmds;
            int i;
            string nl = "\r\n";
            cmds = new CommandParameters();
            string[] cmdParameters;
            string[]  pSplitter;
            string s;
            pSplitter = new string[] {"--"};
            try
            {
                // Example: --cmd=UNZIP --file="C:\in\a.zip" gives the pieces 'cmd=UNZIP ' and
                // 'file="C:\in\a.zip"', and each value is trimmed later. Any '--' inside a value
                // splits it as well.
                cmdParameters = CommandLine.Split(pSplitter, System.StringSplitOptions.RemoveEmptyEntries);
                if (cmdParameters is object && cmdParameters.GetUpperBound(0) >= 0)
                {
                    for (i = 0; i < cmdParameters.Length; i++)
                    {
                        if (cmdParameters[i] == null)
                            cmdParameters[i] = "";
                        if (cmdParameters[i].Trim() != "")
                        {
                            if (cmdParameters[i].ToUpper().StartsWith("CMD="))
                            {
                                // The value is upper-cased before comparison, so "--cmd=unzip" is
                                // accepted. Quotes go as in the other values: the quote of a next
                                // quoted argument ends up here.
                                s = cmdParameters[i].ToUpper().Replace("CMD=", "").Replace("\"", "").Trim();
                                string sCmd = s.Trim().ToUpper();
                                if (sCmd == "UNZIP")
                                {
                                    cmds.Command = CommandParameters.Commands.UNZIP;
                                    TraceLog("cmds.Command = UNZIP");
                                }
                                else if (sCmd == "EXCEL")
                                {
                                    cmds.Command = CommandParameters.Commands.EXCEL;
                                    TraceLog("cmds.Command = EXCEL");
                                }
                                else
                                {
                                    cmds.ErrorMessage = cmds.ErrorMessage + "-cmd: Invalid command given. Should be UNZIP or EXCEL" + nl;
                                }
                            }
                            // --file
                            if (cmdParameters[i].ToUpper().StartsWith("FILE="))
                            {
                                // Substring(5) skips 'file=' and keeps the path's own case; every
                                // double quote is removed, so a quoted path with spaces arrives
                                // without its quotes.
                                s = cmdParameters[i].Substring(5).Replace("\"", "");
                                cmds.FileName = s.Trim();
                                TraceLog("cmd.FileName = " + cmds.FileName);
                                if (cmds.FileName.Trim() == "")
                                {
                                    cmds.ErrorMessage = cmds.ErrorMessage + "-file (Filename) value cannot be empty" + nl;
                                }
                            }
                            // --UZFN
                            if (cmdParameters[i].ToUpper().StartsWith("UZFN="))
                            {
                                // Only the base name of this value is used later; DoUnzipWork
                                // takes the extension from each zip entry.
                                s = cmdParameters[i].Substring(5).Replace("\"", "");
                                cmds.UnzippedFileName = s.Trim();
                                TraceLog("cmd.UnzippedFileName = " + cmds.UnzippedFileName);
                            }
                            // --DELZIPFILE=
                            if (cmdParameters[i].ToUpper().StartsWith("DELZIPFILE="))
                            {
                                // Values other than TRUE or FALSE, in any case, leave the previous
                                // setting, which is false by default.
                                s = cmdParameters[i].ToUpper().Replace("DELZIPFILE=", "").Replace("\"", "");
                                if (s.Trim().ToUpper() == "TRUE")
                                {
                                    cmds.DeleteZipFile = true;
                                }

                                if (s.Trim().ToUpper() == "FALSE")
                                {
                                    cmds.DeleteZipFile = false;
                                }

                                TraceLog("cmd.DeleteZipFile = " + Conversions.ToString(cmds.DeleteZipFile));
                            }

                            // --DestFolder
                            if (cmdParameters[i].ToUpper().StartsWith("DESTFOLDER="))
                            {
                                // 11 is the length of 'destfolder='; the folder keeps its original
                                // case.
                                s = cmdParameters[i].Substring(11).Replace("\"", "");
                                cmds.DestinationFolder = s.Trim();
                                TraceLog("cmd.DestinationFolder = " + cmds.DestinationFolder);
                            }
                            // --SheetName
                            if (cmdParameters[i].ToUpper().StartsWith("SHEETNAME="))
                            {
                                // 10 is the length of 'sheetname='; the name keeps its original
                                // case.
                                s = cmdParameters[i].Substring(10).Replace("\"", "");
                                cmds.SheetName = s.Trim();
                                TraceLog("cmd.SheetName = " + cmds.SheetName);
                            }
                            // --RemoveLines
                            if (cmdParameters[i].ToUpper().StartsWith("REMOVELINES="))
                            {
                                // A non-numeric value is ignored without an error message, leaving
                                // 0 so no lines are removed. A numeric value too large for an int
                                // makes ToInteger throw, which the catch below handles, and keys
                                // after it are then not read.
                                s = cmdParameters[i].ToUpper().Replace("REMOVELINES=", "").Replace("\"", "").Trim();
                                if (Information.IsNumeric(s))
                                {
                                    cmds.RemoveFirstXLines = Conversions.ToInteger(s);
                                    TraceLog("cmd.RemoveFirstXLines = " + Conversions.ToString(cmds.RemoveFirstXLines));
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The loop is abandoned at the failing key, so any later keys keep their defaults.
                Console.WriteLine(ex.Message);
                TraceLog("EXCEPTION IN Parse: " + ex.Message);
            }

            return cmds;
        }


        
        /// <summary>
        /// Appends a timestamped entry to ValroDex.log. If that file cannot be opened, it deletes
        /// and recreates ValroDex1.log instead. Logging failures are never thrown.
        /// </summary>
        public static void TraceLog(string sOutput)
        {
            string logpath;
            string nl;
            string strFileName;
            FileStream fs = null;
            StreamWriter w = null;
            nl = "\r\n";
            try
            {
                // The path is rebuilt from the executable's folder on every call, as in Main.
                logpath = AppDomain.CurrentDomain.BaseDirectory;
                if ((logpath.Substring(logpath.Length - 1)) != @"\")
                {
                    logpath = logpath + @"\";
                }

                strFileName = logpath + "ValroDex.log";
                // A new log is created with shared read-write access so other readers and writers
                // are not locked out; an existing one is opened for appending.
                if (!System.IO.File.Exists(strFileName))
                {
                    try
                    {
                        fs = new FileStream(strFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite);
                    }
                    catch (Exception ex)
                    {
                        strFileName = logpath + "ValroDex1.log";
                        fs = null;
                    }
                }
                else
                {
                    try
                    {
                        fs = new FileStream(strFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite);
                    }
                    catch (Exception ex)
                    {
                        strFileName = logpath + "ValroDex1.log";
                        fs = null;
                    }
                }

                // This second attempt deletes the fallback file before writing, so ValroDex1.log
                // only ever holds the most recent fallback entry.
                if (fs is null)
                {
                    // Try again
                    try
                    {
                        if (System.IO.File.Exists(strFileName))
                        {
                            System.IO.File.Delete(strFileName);
                        }
                    }
                    catch (Exception ex)
                    {
                    }

                    if (!System.IO.File.Exists(strFileName))
                    {
                        try
                        {
                            fs = new FileStream(strFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite);
                        }
                        catch (Exception ex)
                        {
                        }
                    }
                    else
                    {
                        try
                        {
                            fs = new FileStream(strFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite);
                        }
                        catch (Exception ex)
                        {
                        }
                    }
                }

                // If every attempt failed, the entry is dropped without notice.
                if (fs is null)
                {
                    return;
                }

                string s;
                // Each entry is a header with the short date and short time, a dashed separator
                // line, then the message followed by blank lines.
                s = "Trace Entry:  " + DateAndTime.Now.ToShortDateString() + " " + DateAndTime.Now.ToShortTimeString() + nl;
                s = s + "------------------------------------------------------" + nl;
                // The StreamWriter wraps fs, so closing it in the finally also closes fs; the
                // later fs.Close on the already closed stream does nothing.
                w = new StreamWriter(fs);
                w.WriteLine(s + sOutput + nl + nl);
                w.Flush();

                fs.Flush();
            }
            catch (Exception ex)
            {
                // Errors while writing the entry go only to the console.
                Console.WriteLine(ex.Message);
            }
            finally
            {
                if (w != null)
                {
                    w.Close();
                    w = null;
                }

                if (fs != null)
                {
                    fs.Close();
                    fs = null;
                }
            }
        }
    }


}
