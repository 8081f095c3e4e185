using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using System.Diagnostics;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Used by the batch session manager for reach session opened by each client. Encapsulates the session task queues.
    /// </summary>
    internal class BatchSessionProxy
    {
        private int m_SessionId = -1;       // unique session identifier
        private Semaphore m_Semaphore = null;     // to signal work
        private Mutex m_Mutex = null;             // to synchronize client's access to the semaphore and the queue
        /// <summary>
        /// Number of waiters registered for a signal; MarkTaskAsDone releases the semaphore only
        /// while this is above zero, so it never releases beyond the count of 1.
        /// </summary>
        private int m_ThreadSleepCounter = 0;   // how often shall the signal be raised
        private List<InternalSchedulerTask> m_vTaskList = null;		//list of active tasks
        private Queue<InternalSchedulerTask> m_vTaskDoneQueue = null;			//queue of tasks whose clients will be informed on the complition

        private SchedulerLogger m_Logger = null;            
        private int m_ProcessID = 0;
        private System.Diagnostics.Process m_Process = null;

        /// <summary>
        /// Called when the client process terminates.
        /// </summary>
        public delegate void BatchSessionProxyExitedEventHandler(object sender, Int32 id);

        /// <summary>
        /// Fires an event when notified that the client process exited.
        /// </summary>
        public event BatchSessionProxyExitedEventHandler BatchSessionProxyExited;

        /// <summary>
        /// Passes the notification of terminated client process to all listeners.
        /// </summary>
        private void SessionProcess_Exited(object sender, EventArgs e)
        {
            if (BatchSessionProxyExited != null)
                BatchSessionProxyExited(this, m_SessionId);
        }

        /// <summary>
        /// Constructor. Initializes the logger and instance variables. Create event listener on client process termination.
        /// </summary>
        public BatchSessionProxy(Int32 ProcessID, Int32 SessionID)
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_SessionId = SessionID;
            m_Mutex = new Mutex();
            // Starts empty with at most one permit, so at most one waiter is woken per completed
            // task.
            m_Semaphore = new Semaphore(0, 1);
            m_vTaskList = new List<InternalSchedulerTask>();
            m_vTaskDoneQueue = new Queue<InternalSchedulerTask>();
            m_ProcessID = ProcessID;
            m_Logger.LogSessionProxy(LogLevel.LOG_DEBUG, m_SessionId, "Create BatchSessionProxy: ProcessID " + ProcessID.ToString() + " " + "SessionID " + SessionID.ToString());
            try
            {
                m_Process = Process.GetProcessById(ProcessID);
                // Exited is raised only when EnableRaisingEvents is set, and setting it can fail
                // on processes the service may not access.
                m_Process.EnableRaisingEvents = true;
                m_Process.Exited += new EventHandler(SessionProcess_Exited);
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionProxy(LogLevel.LOG_WARNING, m_SessionId, "Could not access EnableRaiseEvents. Administration rights required. Message: " + oErr.Message);
                throw new Exception("Could not run without administration rights");
            }
        }

        /// <summary>
        /// Releases the client process handle and its exit listener when the session is closed.
        /// </summary>
        public void Close()
        {
            m_Process.Exited -= new EventHandler(SessionProcess_Exited);
            m_Process.Dispose();
        }

        /// <summary>
        /// Passes a new task belonging to the related session to the session's task list.
        /// </summary>
        public void Add(InternalSchedulerTask oTask)
        {
            m_Mutex.WaitOne();
            m_vTaskList.Add(oTask);
            m_Mutex.ReleaseMutex();
            m_Logger.LogSessionProxy(LogLevel.LOG_DEBUG, m_SessionId, "Add Task with ID: " + oTask.TaskID.ToString());
        }

        /// <summary>
        /// Removes a task from the session's task list and puts the task in the session's result queue.
        /// </summary>
        public void MarkTaskAsDone(InternalSchedulerTask oTask)
        {
            m_Mutex.WaitOne();
            if (!m_vTaskList.Remove(oTask))
            {
                m_Logger.LogSessionProxy(LogLevel.LOG_ERROR, m_SessionId, "Remove task from task list failed.");
            }
            // Queued even if the task was not in the list, so a waiter still receives it.
            m_vTaskDoneQueue.Enqueue(oTask);

            if (m_ThreadSleepCounter > 0)
            {
                m_ThreadSleepCounter--;
                m_Semaphore.Release(1);
            }

            m_Mutex.ReleaseMutex();
            m_Logger.LogSessionProxy(LogLevel.LOG_DEBUG, m_SessionId, "MarkTaskAsDone - ID: " + oTask.TaskID.ToString());
        }

        /// <summary>
        /// Returns the next task from the session's result queue when signaled or the task list is empty.
        /// </summary>
        public InternalSchedulerTask WaitForTaskCompleted()
        {
            InternalSchedulerTask oTask = null;

            do
            {
                m_Mutex.WaitOne();
                if (m_vTaskDoneQueue.Count > 0)
                {
                    oTask = m_vTaskDoneQueue.Dequeue();
                }
                else
                {
                    // No result queued and nothing pending: returning null tells the caller the
                    // session has no more work.
                    if (m_vTaskList.Count == 0)
                    {
                        // no more task to wait for
                        m_Mutex.ReleaseMutex();
                        return (null);
                    }
                } //else
                if (oTask == null)
                {
                    // don't wait for signal when tasks are in the queue already
                    TimeSpan Timeout = new TimeSpan(0, 0, 30);
                    m_ThreadSleepCounter++;
                    // Releases the mutex and starts waiting in one atomic step, so a
                    // MarkTaskAsDone between the two cannot be missed.
                    bool bRet = WaitHandle.SignalAndWait(m_Mutex, m_Semaphore, Timeout, false);
                    if (bRet)
                    {
                        // signal arrived
                        continue; // may beessential to get the task to process
                    }
                    else
                    {
                        // only timed out
                        m_Mutex.WaitOne();
                        // Withdraws this waiter so that a later completion does not release a
                        // permit that no one is waiting for.
                        m_ThreadSleepCounter--;

                        m_Mutex.ReleaseMutex();

                        // After 30 s without a signal the caller receives a placeholder task with
                        // an error code and ids of -1 instead of null.
                        return new InternalSchedulerTask(new SchedulerTask() { ErrorCode = eReturnCode.BATCH_PROC_INTERNAL_ERROR }, -1, -1, false, false);
                    } //if (bRet)
                } //if (oTask == null)
            }
            while (oTask == null);

            m_Mutex.ReleaseMutex();
            return oTask;
        }

        /// <summary>
        /// Remove tasks passed with removedTasks from the queue.
        /// </summary>
        public void CancelSession(List<InternalSchedulerTask> removedTasks)
        {
            try
            {
                m_Mutex.WaitOne();

                // remove the tasks from the task list because they are not expected anymore
                m_Logger.LogSessionProxy(LogLevel.LOG_DEBUG, m_SessionId, "CancelSession");
                foreach (InternalSchedulerTask task in removedTasks)
                {
                    // Cancelled tasks drop out of the pending list so WaitForTaskCompleted can
                    // return null once the queue is drained.
                    m_vTaskList.Remove(task);
                }
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionProxy(LogLevel.LOG_ERROR, m_SessionId, oErr.Message);
                throw oErr;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
        }
    } //class BatchSessionProxy
} //namespace Scheduler
