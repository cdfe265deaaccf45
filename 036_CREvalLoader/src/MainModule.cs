/*
 * Runs one evaluation from the command line: the path and client ID arguments build an evaluator
 * client, which reads its interface and then evaluates. Any exception raised once the client
 * exists is turned into text and written back through the client's interface as its last error,
 * and the client is cleaned up before the application ends.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;

namespace CREvalLoader
{
    internal static class MainModule
    {
        /// <summary>
        /// Module of 'business' calls.
        /// </summary>
        [STAThread()]
        public static void Main()
        {
            CREvaluator.CREvaluationCode.CREvaluatorFunctions Client = default;

            string InterfacePath = null;
            try
            {
                string[] Args = Environment.GetCommandLineArgs();
                // Args[0] holds the program path, so an upper bound of 2 or more means both the
                // interface path and the client ID were given, as in program, path, 42.
                if (Args.GetUpperBound(0) >= 2)
                {
                    InterfacePath = Args[1];
                }
                else
                {
                    ProjectData.EndApp();
                }

                // A non-numeric ID throws here, before Client exists, so the catch block writes no
                // error for it.
                long ClientID = Conversions.ToLong(Args[2]);
                object RetVal;

                Client = new CREvaluator.CREvaluationCode.CREvaluatorFunctions(InterfacePath, ClientID);
                Client.ReadInterface();

                RetVal = Client.Evaluate();
            }
            catch (Exception ex)
            {
                // Failures while reporting are swallowed so the finally block still cleans up.
                try
                {
                    if (Client != null)
                    {
                        Client.LastError = ParseException(ex);
                        Client.WriteInterface();
                    }
                }
                catch (Exception)
                {
                }
            }
            finally
            {
                if (Client != null)
                {
                    Client.CleanUp();

                    Client = null;
                }
            }

            ProjectData.EndApp();
        }

        /// <summary>
        /// There are wide differences in the exceptions. Only part of information is returned by ex.Message, while the remainder is under .InnerException.Message. And
        /// stack trace is found at ex.StackTrace.
        /// </summary>
        private static string ParseException(Exception Ex)
        {
            string ExceptionMessage = "";
            var newline = Constants.vbCrLf;

            if (Ex != null)
            {
                if (Ex.Message != null)
                {
                    ExceptionMessage = Ex.Message;
                }

                if (Ex.InnerException != null)
                {
                    // With message "A", inner message "B" and stack "S", the result is "A", CRLF,
                    // " [B]", two CRLFs, "S"; a null Ex gives an empty string.
                    ExceptionMessage = ExceptionMessage + newline + " [" + Ex.InnerException.Message + "]";
                }

                if (Ex.StackTrace != null)
                {
                    ExceptionMessage = ExceptionMessage + newline + newline + Ex.StackTrace;
                }
            }

            return ExceptionMessage;
        }
    }

}
