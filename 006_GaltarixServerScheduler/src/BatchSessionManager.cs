using System;
using System.Collections.Generic;
using Galtarix.Server.Scheduler.Interface;
using System.Threading;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Manager to the batch session proxies.
    /// </summary>
    public class BatchSessionManager
    {
        private Dictionary<Int32, BatchSessionProxy> m_vBPProxies;	//holds a session proxy for each session
        private Int32 m_NextSessionID;
        private Mutex m_Mutex;
        private SchedulerLogger m_Logger = null;

        /// <summary>
        /// Encapsulating method for access to a session proxy from outside the manager instance.
        /// </summary>
        /// <param name="SessionID">the requested session id</param>
        /// <returns>session proxy or null if given id is not valid</returns>
        private BatchSessionProxy InternalGetProxyByID(Int32 SessionID)
        {
            BatchSessionProxy BP = null;

            m_Mutex.WaitOne();
            try
            {
                // TryGetValue returns null for an unknown id, which callers use to validate
                // sessions.
                m_vBPProxies.TryGetValue(SessionID, out BP);
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }

            return BP;
        }

        /// <summary>
        /// Constructor. Initialises the logger to allow local logging in different.
        /// </summary>
        public BatchSessionManager()
        {
            m_Logger = SchedulerLogger.GetInstance();

            m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Create BatchSessionManager");
            m_vBPProxies = new Dictionary<int, BatchSessionProxy>();
            m_Mutex = new Mutex();
        }

        /// <summary>
        /// Creates a new session reurns the created session id.
        /// </summary>
        public Int32 CreateSession(Int32 ProcessID)
        {
            int SessionID = 0;

            m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Begin: CreateSession");
            m_Mutex.WaitOne();

            try
            {
                // Ids count up from 0 for the lifetime of the manager and are not reused after a
                // session is closed.
                SessionID = m_NextSessionID++;

                // The constructor throws if the client process cannot be opened, in which case the
                // id is used up but no session is added.
                BatchSessionProxy BSP = new BatchSessionProxy(ProcessID, SessionID);

                m_vBPProxies.Add(SessionID, BSP);
                m_Logger.LogSessionManager(LogLevel.LOG_INFO, "CreateSession, SessionID: " + SessionID.ToString());
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }

            m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "End: CreateSession");
            return SessionID;
        }

        /// <summary>
        /// Cancels all task belonging to a given session.
        /// Actually only used for interactive tasks.
        /// </summary>
        public void CancelSession(int SessionID, List<InternalSchedulerTask> removedTasks)
        {
            try
            {
                BatchSessionProxy BP = InternalGetProxyByID(SessionID);
                m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Begin: Cancel Session with ID: " + SessionID.ToString());
                if (BP != null)
                {
                    BP.CancelSession(removedTasks);
                }
                m_Logger.LogSessionManager(LogLevel.LOG_INFO, "Session Canceled, ID: " + SessionID.ToString());
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }
        }

        /// <summary>
        /// Removes the session from the list of active sessions.
        /// Used when no further tasks will occur for the specified session.
        /// </summary>
        public void CloseSession(Int32 SessionID)
        {
            m_Mutex.WaitOne();
            try
            {
                m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Begin: Close Session with ID: " + SessionID.ToString());
                // Removing an unknown id does nothing; pending waiters keep their reference to the
                // session proxy, whose client process handle is released here.
                BatchSessionProxy BSP;
                if (m_vBPProxies.TryGetValue(SessionID, out BSP))
                    BSP.Close();
                m_vBPProxies.Remove(SessionID);

            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }

            finally
            {
                m_Mutex.ReleaseMutex();
                m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "End: Close Session with ID: " + SessionID.ToString());

            }
        }

        /// <summary>
        /// Passes a new task to the specified session proxy.
        /// </summary>
        public void AddTask(InternalSchedulerTask oTask)
        {
            try
            {
                BatchSessionProxy BP = null;
                BP = InternalGetProxyByID(oTask.SessionID);
                // An unknown session id gives a null proxy, and the resulting
                // NullReferenceException is logged and rethrown.
                BP.Add(oTask);
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }
        } //addTask

        /// <summary>
        /// Passes the information that a task completed to the specified session proxy.
        /// </summary>
        public void MarkTaskAsDone(InternalSchedulerTask oTask)
        {
            try
            {
                BatchSessionProxy BP = null;

                BP = InternalGetProxyByID(oTask.SessionID);
                BP.MarkTaskAsDone(oTask);
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, "MarkTaskAsDone: " + oErr.Message);
                throw;
            }

        } //MarkTaskAsDone

        /// <summary>
        /// Passes request to wait for task completion to the specified session proxy.
        /// </summary>
        public InternalSchedulerTask WaitForTaskCompleted(int SessionID)
        {
            InternalSchedulerTask oTask = null;

            try
            {
                BatchSessionProxy BP = null;

                BP = InternalGetProxyByID(SessionID);

                m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Session " + SessionID.ToString() + " WaitForTaskCompleted - Start");
                oTask = BP.WaitForTaskCompleted();
                m_Logger.LogSessionManager(LogLevel.LOG_DEBUG, "Session " + SessionID.ToString() + " WaitForTaskCompleted - End");
            }
            catch (Exception oErr)
            {
                m_Logger.LogSessionManager(LogLevel.LOG_ERROR, oErr.Message);
                throw;
            }
            return (oTask);
        } //WaitForTaskCompleted


        /// <summary>
        /// Tests whether the session id passed with SessionID is valid.
        /// </summary>
        public bool IsValidSessionID(int SessionID)
        {
            return (InternalGetProxyByID(SessionID) != null);
        }

        /// <summary>
        /// Returns the number of active session proxies.
        /// </summary>
        public int SessionCount()
        {
            // Read without the mutex, so the value may be out of date during concurrent create or
            // close.
            return (m_vBPProxies.Count);
        }

        /// <summary>
        /// Returns the session proxy specified with the given id.
        /// </summary>
        internal BatchSessionProxy GetSessionProxyById(int SessionID)
        {
            return this.InternalGetProxyByID(SessionID);
        }
    } //class BatchSessionManager
} //namespace Scheduler
