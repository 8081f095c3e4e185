// Example of part 006: a pool of batch-processing worker processes (the worker stand-in from
// stubs/ moves batch files to its done folder) and a client session with one task.
using System;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler.Example
{
    static class Program
    {
        static void Main()
        {
            // the scheduler's log lines go to the trace listeners
            Trace.Listeners.Add(new ConsoleTraceListener());

            string Worker = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Galtarix.Server.Scheduler.Worker.exe");
            string Inbox = Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
                ConfigurationManager.OpenExeConfiguration(Worker).AppSettings.Settings["BatchFolder"].Value);
            Directory.CreateDirectory(Inbox);
            for (int i = 1; i <= 3; i++)
            {
                File.WriteAllText(Path.Combine(Inbox, "batch" + i + ".txt"), "batch " + i);
            }
            Console.WriteLine("== 3 batch files in " + Inbox);

            BatchProcessingManager Manager = new BatchProcessingManager();
            Manager.BatchProcessingProcessPath = Worker;
            try
            {
                // An exception from Start or SetTargetBatchCount is only printed; StopAll below
                // runs either way.
                Manager.Start();
                Console.WriteLine("== started: {0} worker(s)", Manager.GetCurrentBatchCount());
                Manager.SetTargetBatchCount(2);
                Console.WriteLine("== target 2: {0} worker(s)", Manager.GetCurrentBatchCount());
                // Polls every 500 ms, at most 60 times (about 30 seconds), stopping early once the
                // workers have emptied the inbox.
                for (int s = 0; s < 60 && Directory.GetFiles(Inbox).Length > 0; s++)
                {
                    Thread.Sleep(500);
                }
            }
            catch (Exception oErr)
            {
                Console.WriteLine("== worker pool could not start: {0}: {1}", oErr.GetType().Name, oErr.Message);
            }
            Manager.StopAll();
            // The count left shows how many batch files the workers did not move.
            Console.WriteLine("== stopped; batch files left in {0}: {1}", Inbox, Directory.GetFiles(Inbox).Length);

            BatchSessionManager Sessions = new BatchSessionManager();
            int SessionID = Sessions.CreateSession(Process.GetCurrentProcess().Id);
            Console.WriteLine("== session {0} for process {1}", SessionID, Process.GetCurrentProcess().Id);
            // Task ID 1, neither interactive nor high priority; a new SchedulerTask has ErrorCode
            // 0, BATCH_PROC_OK.
            InternalSchedulerTask Task = new InternalSchedulerTask(new SchedulerTask(), SessionID, 1, false, false);
            Sessions.AddTask(Task);
            // The task is marked done before any wait, so the first wait is made for a task that
            // has already completed.
            Sessions.MarkTaskAsDone(Task);
            InternalSchedulerTask Done = Sessions.WaitForTaskCompleted(SessionID);
            Console.WriteLine("== completed task {0} of session {1}, {2}", Done.TaskID, Done.SessionID, Done.Task.ErrorCode);
            // The result is tested for null before use, since this second wait comes with no task
            // pending.
            Console.WriteLine("== next wait (nothing pending): {0}", Sessions.WaitForTaskCompleted(SessionID) == null ? "null" : "a task");
            Sessions.CloseSession(SessionID);
            Console.WriteLine("== session closed; valid: {0}", Sessions.IsValidSessionID(SessionID));
        }
    }
}
