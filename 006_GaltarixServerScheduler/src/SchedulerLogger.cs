using System;
using System.Diagnostics;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Severity of a scheduler log line.
    /// </summary>
    public enum LogLevel
    {
        LOG_DEBUG,
        LOG_INFO,
        LOG_WARNING,
        LOG_ERROR
    }

    /// <summary>
    /// Writes the scheduler's log lines (time, level, source, text) to the trace listeners of the
    /// hosting process, which chooses where they go in its .config or code.
    /// One instance serves all threads.
    /// </summary>
    public class SchedulerLogger
    {
        private static readonly SchedulerLogger m_Instance = new SchedulerLogger();

        private SchedulerLogger()
        {
        }

        /// <summary>
        /// Returns the logger shared by all scheduler classes.
        /// </summary>
        public static SchedulerLogger GetInstance()
        {
            return m_Instance;
        }

        public void LogBatchProcessingManager(LogLevel Level, string Message)
        {
            Write(Level, "BatchProcessingManager", Message);
        }

        public void LogBatchProcessingProxy(LogLevel Level, int ProxyID, string Message)
        {
            Write(Level, "BatchProcessingProxy " + ProxyID.ToString(), Message);
        }

        public void LogSessionManager(LogLevel Level, string Message)
        {
            Write(Level, "BatchSessionManager", Message);
        }

        public void LogSessionProxy(LogLevel Level, int SessionID, string Message)
        {
            Write(Level, "BatchSessionProxy " + SessionID.ToString(), Message);
        }

        private void Write(LogLevel Level, string Source, string Message)
        {
            // e.g. "2024-05-02 14:03:11.250 INFO    BatchProcessingProxy 1: Start new Process ..."
            Trace.WriteLine(string.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1,-7} {2}: {3}",
                DateTime.Now, Level.ToString().Substring(4), Source, Message));
        }
    }
}
