/*
 * Runs MailroomVer.exe as a child process and checks the one line it writes to standard output,
 * which echoes the working folder from its config and the user and password from its command-line
 * options. Each run copies the executable and the two assemblies it needs into a new temp folder
 * next to a generated config, so the program reads the folder made by the test; the process is
 * killed once the line is read, and the copy folder is removed.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace Galtarix.CSharp.Tests
{
    /// <summary>
    /// Starts MailroomVer.exe from a folder of its own with a config naming a folder made here,
    /// reads the verification stand-in's line and kills the program, whose window stays open.
    /// </summary>
    public class MailroomVerTests
    {
        private static string RunMailroomVer(string strWorkingFolder, string strArguments)
        {
            string strBinDir = AppDomain.CurrentDomain.BaseDirectory;
            // A unique folder per run keeps parallel runs from sharing the copied files or the
            // config.
            string strExeDir = Path.Combine(Path.GetTempPath(), "mailroomver-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(strExeDir);
            foreach (string strFile in new[] { "MailroomVer.exe", "Galtarix.Shared.dll", "Galtarix.AC7.Verification.Module.dll" }) {
                File.Copy(Path.Combine(strBinDir, strFile), Path.Combine(strExeDir, strFile));
            }
            // The config file is named after the executable, the name .NET looks up, and sets
            // appSettings key PrivateFolder to the working folder.
            File.WriteAllText(Path.Combine(strExeDir, "MailroomVer.exe.config"),
                "<configuration><appSettings><add key=\"PrivateFolder\" value=\"" + strWorkingFolder + "\" /></appSettings></configuration>");

            var objInfo = new ProcessStartInfo(Path.Combine(strExeDir, "MailroomVer.exe"), strArguments) {
                UseShellExecute = false, RedirectStandardOutput = true
            };
            using (Process objProcess = Process.Start(objInfo)) {
                try {
                    var tskLine = objProcess.StandardOutput.ReadLineAsync();
                    // The line is awaited for at most 60 s; on timeout the assertion fails and the
                    // finally block still ends the process.
                    Assert.True(tskLine.Wait(TimeSpan.FromSeconds(60)), "MailroomVer wrote no line");
                    return tskLine.Result;
                } finally {
                    // The program does not exit on its own, so it is killed while it still runs.
                    if (!objProcess.HasExited) objProcess.Kill();
                    // Waiting for exit releases the copied executable before its folder is
                    // deleted.
                    objProcess.WaitForExit();
                    Directory.Delete(strExeDir, true);
                }
            }
        }

        [Fact]
        public void StartsTheVerificationWithTheConfigFolderUserAndPassword()
        {
            // A fresh, empty folder per test; the non-recursive delete in finally throws if the
            // program left anything in it.
            string strFolder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "mailroom-work-" + Guid.NewGuid().ToString("N"))).FullName;
            try {
                Assert.Equal("StartVerification(workingFolder=\"" + strFolder + "\", userName=\"alice\", password=\"s3cret\")",
                    RunMailroomVer(strFolder, "/U alice /P s3cret"));
            } finally {
                Directory.Delete(strFolder);
            }
        }

        [Fact]
        public void WithoutPasswordOptionPassesAnEmptyPassword()
        {
            string strFolder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "mailroom-work-" + Guid.NewGuid().ToString("N"))).FullName;
            try {
                // Without a /P option the password in the echoed call is an empty string.
                Assert.Equal("StartVerification(workingFolder=\"" + strFolder + "\", userName=\"bob\", password=\"\")",
                    RunMailroomVer(strFolder, "/U bob"));
            } finally {
                Directory.Delete(strFolder);
            }
        }
    }
}
