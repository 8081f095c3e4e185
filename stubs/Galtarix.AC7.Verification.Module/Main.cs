// Stand-in for the verification module of another program (the verification application), which
// MailroomVer starts. It writes one line saying what it was given, then shows a plain window with
// the working folder, the user and the documents in that folder. Not the maker's module.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Galtarix.AC7.Verification.Module
{
    public static class Main
    {
        /// <summary>
        /// Shows the verification window for the documents in workingFolder; returns when it closes.
        /// </summary>
        public static void StartVerification(string workingFolder, string userName, string password)
        {
            Console.WriteLine("StartVerification(workingFolder=\"{0}\", userName=\"{1}\", password=\"{2}\")",
                workingFolder, userName, password);
            Console.Out.Flush();

            var lstDocuments = new ListBox { Dock = DockStyle.Fill };
            if (Directory.Exists(workingFolder)) {
                foreach (string strFile in Directory.GetFiles(workingFolder)) {
                    lstDocuments.Items.Add(Path.GetFileName(strFile));
                }
            }
            var lblInfo = new Label {
                Dock = DockStyle.Top, Height = 40,
                Text = "Folder: " + workingFolder + Environment.NewLine + "User: " + userName
            };
            using (var frmVerification = new Form { Text = "Verification", Size = new Size(500, 350) }) {
                frmVerification.Controls.Add(lstDocuments);
                frmVerification.Controls.Add(lblInfo);
                Application.Run(frmVerification);
            }
        }
    }
}
