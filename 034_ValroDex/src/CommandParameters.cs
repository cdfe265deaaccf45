/*
 * Holds the options that Parse reads from the command line and Main uses to pick and run a job.
 * The constructor sets every string to empty, the command to NONE, the line count to zero and
 * deletion off, so unset options never read as null.
 */
namespace ValroDex
{
    public class CommandParameters
    {
        public enum Commands
        {
            UNZIP,
            EXCEL,
            NONE
        }

        public CommandParameters.Commands Command;
        public string FileName;
        public string UnzippedFileName;
        public bool DeleteZipFile;
        public string DestinationFolder;
        public string SheetName;
        public int RemoveFirstXLines;
        public string ErrorMessage;
        public CommandParameters()
        {
            this.Command = CommandParameters.Commands.NONE;
            this.FileName = "";
            this.UnzippedFileName = "";
            this.DestinationFolder = "";
            this.SheetName = "";
            this.RemoveFirstXLines = 0;
            this.ErrorMessage = "";
            this.DeleteZipFile = false;
        }
    }
}
