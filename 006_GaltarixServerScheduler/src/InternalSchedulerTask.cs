using System;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// A client's task as the scheduler keeps it: the client's task with the session it belongs to
    /// and the scheduler's id for it.
    /// </summary>
    public class InternalSchedulerTask
    {
        public InternalSchedulerTask(SchedulerTask Task, int SessionID, int TaskID, bool Interactive, bool HighPriority)
        {
            this.Task = Task;
            this.SessionID = SessionID;
            this.TaskID = TaskID;
            this.Interactive = Interactive;
            this.HighPriority = HighPriority;
        }

        /// <summary>The client's task; its ErrorCode tells a failed or timed-out wait.</summary>
        public SchedulerTask Task { get; private set; }

        public int SessionID { get; private set; }

        public int TaskID { get; private set; }

        public bool Interactive { get; private set; }

        public bool HighPriority { get; private set; }
    }
}
