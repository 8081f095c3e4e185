/*
 * Two test classes for the scheduler. The first drives one BatchSessionManager per test instance:
 * it creates a session for the current process, adds tasks, marks them done or cancels them, and
 * checks that WaitForTaskCompleted returns a done task, returns null when none is pending, and
 * blocks until MarkTaskAsDone wakes it. The second writes MinBatches and MaxBatches under the
 * scheduler's registry key in HKLM, remembers either the first key of that path it had to create
 * or each value it replaced, and its Dispose puts them back. BatchProcessingManager reads those
 * settings to clamp its target worker count and starts worker processes that move a batch file
 * into a Done folder.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Threading.Tasks;
using Galtarix.Server.Scheduler;
using Galtarix.Server.Scheduler.Interface;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.CSharp.Tests
{
    /// <summary>
    /// Part 006: client sessions and their tasks, through BatchSessionManager.
    /// </summary>
    public class SchedulerSessionTests
    {
        /// <summary>
        /// xUnit makes a new class instance per test, so each test starts with an empty manager.
        /// </summary>
        private readonly BatchSessionManager m_Sessions = new BatchSessionManager();

        private int NewSession()
        {
            // Each session is tied to a process id; the current process is used here.
            return m_Sessions.CreateSession(Process.GetCurrentProcess().Id);
        }

        private static InternalSchedulerTask NewTask(int SessionID, int TaskID)
        {
            // Wraps an empty SchedulerTask with its session and task ids.
            return new InternalSchedulerTask(new SchedulerTask(), SessionID, TaskID, false, false);
        }

        [Fact]
        public void DoneTaskComesBackFromWaitThenSessionCloses()
        {
            int Id = NewSession();
            InternalSchedulerTask Job = NewTask(Id, 7);
            m_Sessions.AddTask(Job);
            m_Sessions.MarkTaskAsDone(Job);

            // The task was marked done before the wait, so the call returns it without blocking.
            Assert.Same(Job, m_Sessions.WaitForTaskCompleted(Id));
            Assert.Null(m_Sessions.WaitForTaskCompleted(Id));  // nothing pending any more

            m_Sessions.CloseSession(Id);
            Assert.False(m_Sessions.IsValidSessionID(Id));
            // The closed session was the manager's only one.
            Assert.Equal(0, m_Sessions.SessionCount());
        }

        [Fact]
        public async Task WaitingClientIsWokenByMarkTaskAsDone()
        {
            int Id = NewSession();
            InternalSchedulerTask Job = NewTask(Id, 1);
            m_Sessions.AddTask(Job);

            Task<InternalSchedulerTask> Waiter = Task.Run(() => m_Sessions.WaitForTaskCompleted(Id));
            // After 300 ms the waiter has still not returned, which shows it blocks while a task
            // is pending.
            Assert.NotSame(Waiter, await Task.WhenAny(Waiter, Task.Delay(300)));
            m_Sessions.MarkTaskAsDone(Job);

            // The 5 s bound turns a missed wake-up into a failure instead of a hang.
            Assert.Same(Waiter, await Task.WhenAny(Waiter, Task.Delay(5000)));
            Assert.Same(Job, await Waiter);
        }

        [Fact]
        public void CancelledTaskIsNoLongerWaitedFor()
        {
            int Id = NewSession();
            InternalSchedulerTask Cancelled = NewTask(Id, 1);
            InternalSchedulerTask Kept = NewTask(Id, 2);
            m_Sessions.AddTask(Cancelled);
            m_Sessions.AddTask(Kept);

            // Cancelling removes the listed task from the session's pending tasks, so the second
            // wait returns null instead of blocking on it.
            m_Sessions.CancelSession(Id, new List<InternalSchedulerTask> { Cancelled });
            m_Sessions.MarkTaskAsDone(Kept);

            Assert.Same(Kept, m_Sessions.WaitForTaskCompleted(Id));
            Assert.Null(m_Sessions.WaitForTaskCompleted(Id));
        }

        [Fact]
        public void UnknownSessionIdIsRefused()
        {
            int Closed = NewSession();
            m_Sessions.CloseSession(Closed);

            // A closed id and one never created behave the same.
            foreach (int Id in new[] { Closed, 4711 })
            {
                Assert.False(m_Sessions.IsValidSessionID(Id));
                // For an id with no session, both calls end in NullReferenceException.
                Assert.Throws<NullReferenceException>(() => m_Sessions.AddTask(NewTask(Id, 1)));
                Assert.Throws<NullReferenceException>(() => m_Sessions.WaitForTaskCompleted(Id));
            }
        }
    }

    /// <summary>
    /// Part 006: the pool of worker processes, through BatchProcessingManager. Sets the scheduler's
    /// registry settings and puts them back afterwards.
    /// </summary>
    public class SchedulerBatchProcessingTests : IDisposable
    {
        private readonly string m_CreatedKey;   // first key of the settings path that the test created
        /// <summary>
        /// Each setting's value before its first change, or null if it did not exist.
        /// </summary>
        private readonly Dictionary<string, object> m_OldValues = new Dictionary<string, object>();

        /// <summary>
        /// Walks the settings path from the top of HKLM and records the shortest prefix that does
        /// not exist yet, e.g. for A\B\C with only A present it records A\B; if the whole path
        /// exists the field stays null.
        /// </summary>
        public SchedulerBatchProcessingTests()
        {
            string Path = "";
            foreach (string Part in SchedulerHelperClass.RegistryKeyPath.Split('\\'))
            {
                Path = (Path.Length == 0) ? Part : Path + "\\" + Part;
                using (RegistryKey Key = Registry.LocalMachine.OpenSubKey(Path))
                {
                    if (Key == null)
                    {
                        m_CreatedKey = Path;
                        break;
                    }
                }
            }
        }

        private void SetSetting(string Name, int Value)
        {
            using (RegistryKey Key = Registry.LocalMachine.CreateSubKey(SchedulerHelperClass.RegistryKeyPath))
            {
                // Only the first old value is kept, so setting a name twice still restores the
                // value from before the test.
                if (!m_OldValues.ContainsKey(Name))
                {
                    m_OldValues[Name] = Key.GetValue(Name);
                }
                Key.SetValue(Name, Value, RegistryValueKind.DWord);
            }
        }

        public void Dispose()
        {
            // If the test created part of the path, deleting from that key down removes the new
            // values too, and false avoids an error if it is already gone.
            if (m_CreatedKey != null)
            {
                Registry.LocalMachine.DeleteSubKeyTree(m_CreatedKey, false);
                return;
            }
            using (RegistryKey Key = Registry.LocalMachine.CreateSubKey(SchedulerHelperClass.RegistryKeyPath))
            {
                foreach (KeyValuePair<string, object> Old in m_OldValues)
                {
                    // A null old value means the setting was absent, so it is deleted rather than
                    // written back.
                    if (Old.Value == null)
                    {
                        Key.DeleteValue(Old.Key, false);
                    }
                    else
                    {
                        Key.SetValue(Old.Key, Old.Value);
                    }
                }
            }
        }

        [Fact]
        public void TargetBatchCountIsClampedByMinAndMaxSettings()
        {
            SetSetting("MinBatches", 2);
            SetSetting("MaxBatches", 3);
            BatchProcessingManager Manager = new BatchProcessingManager();
            // no worker there: every proxy the manager starts fails at once
            Manager.BatchProcessingProcessPath = Path.Combine(Path.GetTempPath(), "no-such-worker.exe");

            // Start fails because the worker path does not exist, yet the target has already been
            // set to MinBatches, 2.
            Assert.ThrowsAny<Exception>(() => Manager.Start());
            Assert.Equal(2, Manager.GetTargetBatchCount());
            Assert.Equal(0, Manager.GetCurrentBatchCount());  // the failed proxy left the pool

            // 10 is clamped to MaxBatches, 3, and 0 to MinBatches, 2; each call throws while
            // starting or stopping workers, after the target has changed.
            Assert.ThrowsAny<Exception>(() => Manager.SetTargetBatchCount(10));
            Assert.Equal(3, Manager.GetTargetBatchCount());
            Assert.ThrowsAny<Exception>(() => Manager.SetTargetBatchCount(0));
            Assert.Equal(2, Manager.GetTargetBatchCount());

            Manager.StopAll();  // returns: nothing left to stop
            Assert.Equal(0, Manager.GetCurrentBatchCount());
        }

        /// <summary>
        /// Whether a worker stand-in process is still there a few seconds on (Mono names every
        /// process mono-sgen, so the command lines under /proc tell).
        /// </summary>
        private static bool WorkerStillRunning()
        {
            // Checks up to 30 times, 100 ms apart, about 3 s in all; returns false as soon as no
            // command line names the worker, and true if one still does after the last check.
            // Without /proc there is nothing to read and it returns false at once.
            for (int i = 0; i < 30; i++)
            {
                bool Found = false;
                foreach (string Dir in Directory.Exists("/proc") ? Directory.GetDirectories("/proc") : new string[0])
                {
                    try
                    {
                        // A process can end between listing and reading, or its command line can
                        // be unreadable, so such failures are skipped.
                        Found |= File.ReadAllText(Path.Combine(Dir, "cmdline")).Contains("Galtarix.Server.Scheduler.Worker.exe");
                    }
                    catch (Exception)
                    {
                    }
                }
                if (!Found)
                {
                    return false;
                }
                System.Threading.Thread.Sleep(100);
            }
            return true;
        }

        [Fact]
        public void WorkerPoolRunsBatchesAsFarAsTheTransportAllows()
        {
            string Dir = AppDomain.CurrentDomain.BaseDirectory;
            string Inbox = Path.Combine(Dir, "Batches");   // the worker stand-in's BatchFolder setting
            string Batch = Path.Combine(Inbox, "test-batch.txt");
            Directory.CreateDirectory(Inbox);
            File.WriteAllText(Batch, "batch");
            // One worker at most in the pool.
            SetSetting("MaxBatches", 1);

            BatchProcessingManager Manager = new BatchProcessingManager();
            Manager.BatchProcessingProcessPath = Path.Combine(Dir, "Galtarix.Server.Scheduler.Worker.exe");
            try
            {
                // Only the Mono runtime defines the type Mono.Runtime.
                if (Type.GetType("Mono.Runtime") != null)
                {
                    // Mono's WCF has no client (or server) channel for NetNamedPipeBinding's duplex
                    // session: Start gives up after its 20 s of retries, and the worker is ended.
                    InvalidOperationException Error = Assert.Throws<InvalidOperationException>(() => Manager.Start());
                    Assert.Contains("IDuplexSessionChannel", Error.Message);
                    Assert.Equal(0, Manager.GetCurrentBatchCount());
                    // The batch file is still there, so the worker never processed it.
                    Assert.False(WorkerStillRunning());
                    Assert.True(File.Exists(Batch));
                }
                else
                {
                    Manager.Start();
                    Stopwatch Watch = Stopwatch.StartNew();
                    // Polls for up to 30 s until the worker moves the batch file away, then
                    // expects it under Done.
                    while (File.Exists(Batch) && Watch.ElapsedMilliseconds < 30000)
                    {
                        System.Threading.Thread.Sleep(200);
                    }
                    Assert.True(File.Exists(Path.Combine(Inbox, "Done", "test-batch.txt")));
                }
            }
            finally
            {
                // Runs whether or not the assertions passed, so no worker outlives the test, and
                // the recursive delete removes the Done folder with the inbox.
                Manager.StopAll();
                Directory.Delete(Inbox, true);
            }
        }
    }
}
