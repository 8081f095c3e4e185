/*
 * Reads a working folder derived by GetPrivateFolder from the application's config file path, and
 * a user name and password from the U and P command-line options, then passes all three to the
 * verification module's StartVerification. Any value that is not found stays an empty string.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Galtarix.AC7.Verification.Module;

namespace MailroomVer
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    internal sealed class Main
    {

        [STAThread]
        public static void Run()
        {
            string strWorkingFolder = "";
            string strUserName = "";
            string strPassword = "";

            string strConfigFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;	//use the config file to get the working folder
            if (strConfigFile != null) {
                if (strConfigFile.Length > 0) {
                    strWorkingFolder = Galtarix.Shared.FileFunctions.GetPrivateFolder(strConfigFile);
                }
            }
			
            Galtarix.Shared.CommandLine objCommandLine;
            objCommandLine = new Galtarix.Shared.CommandLine();
            if (objCommandLine.IsOption("U")) {
                strUserName =  objCommandLine.GetOptionParameter("U");
            }
            if (objCommandLine.IsOption("P")) {
                strPassword = objCommandLine.GetOptionParameter("P");
            }
            // Visual styles must be enabled before any form is created, so this call has to come
            // before StartVerification.
            Application.EnableVisualStyles();
            Galtarix.AC7.Verification.Module.Main.StartVerification(strWorkingFolder, strUserName, strPassword);
        }
    }
}
