using System;
using System.Threading;
using System.Collections.Generic;

using Galtarix.Server.Scheduler.Interface;
using System.Linq;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Manager to the batch processing worker application.
    /// Creates and holds a pool of batch processing proxies.
    /// </summary>
    public class BatchProcessingManager
    {
        private int m_Id;    // id of the regarding batch processing proxy
        private Dictionary<int, BatchProcessingProxy> m_ActiveProxyPool; // pool of batch processing proxies
        private Dictionary<int, BatchProcessingProxy> m_StoppedProxyPool; // pool of batch processing proxies
        private string m_BatchProcessingProcessPath;                    // path to the batch processing worker application

        /// <summary>
        /// Desired number of active proxies; kept within m_MinBatches..m_MaxBatches by
        /// LimitTargetBatchCount, except that StopAll forces it and both limits to zero.
        /// </summary>
        private int m_TargetBatchCount;
        private int m_MinBatches = 1;
        private int m_MaxBatches = int.MaxValue;
        /// <summary>
        /// Guards both proxy pools and the target count; worker threads, the thread pool and
        /// callers of this class all take it, so every dictionary access goes through it.
        /// </summary>
        private Mutex m_Mutex;  // to allow replacement of batch processing proxies and protect the thread pool
        private SchedulerLogger m_Logger = null;

        /// <summary>
        /// Constructor. Initializes the logger to allow local logging in different batch processing threads.
        /// </summary>
        public BatchProcessingManager()
        {
            m_Logger = SchedulerLogger.GetInstance();

            m_ActiveProxyPool = new Dictionary<int, BatchProcessingProxy>();
            m_StoppedProxyPool = new Dictionary<int, BatchProcessingProxy>();

            m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "Create BatchProcessingManager");

            m_TargetBatchCount = 0;
            m_Mutex = new Mutex(false);
        }

        /// <summary>
        /// Holds the file path to the batch processing executable.
        /// The path will not be checked for availability.
        /// </summary>
        public string BatchProcessingProcessPath
        {
            set
            {
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "Set BatchProcessingProcessPath to " + value);
                m_BatchProcessingProcessPath = value;
            }
        }

        /// <summary>
        /// Sets the target number of concurrent batch processing proxies.
        /// If larger than the current count additional proxies will be started.
        /// If smaller, proxies will be stopped when finished with the current work.
        /// </summary>
        /// <param name="NewValue">target number of concurrent batch processing proxies</param>
        public void SetTargetBatchCount(int NewValue)
        {
            // Clamp first so the logged difference and the number of proxies started both use the
            // limited value; under the lock, so worker threads never read the unclamped value.
            m_Mutex.WaitOne();
            m_TargetBatchCount = NewValue;
            LimitTargetBatchCount();
            if (m_TargetBatchCount != NewValue)
            {
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", NewValue, m_TargetBatchCount, m_MinBatches, m_MaxBatches));
            }
            // Only growth is acted on here; a negative difference just lowers the target, and
            // surplus proxies remove themselves via MustStopProxy after their current batch.
            int Difference = m_TargetBatchCount - m_ActiveProxyPool.Count;
            m_Mutex.ReleaseMutex();
            if (Difference > 0)
            {
                //noch nicht ausgelastet
                //jetzt BPP starten
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("SetTargetBatchCount: Start {0} additional batch processing processes.", Difference.ToString()));
                // Synchronous: each new proxy's Start waits for its process and channel before the
                // next one is created, so a large difference takes correspondingly long.
                CreateBatchProcessingProxies(Difference);
            }
            else if (Difference < 0)
            {
                //zu voll
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("SetTargetBatchCount: Stop {0} batch processing processes.", (-Difference).ToString()));
            }
        }

        /// <summary>
        /// Returns the target number of concurrent batch processing proxies.
        /// </summary>
        public int GetTargetBatchCount()
        {
            return m_TargetBatchCount;
        }

        /// <summary>
        /// Returns the current number of concurrent batch processing proxies.
        /// </summary>
        public int GetCurrentBatchCount()
        {
            return m_ActiveProxyPool.Count;
        }

        /// <summary>
        /// Initializes and starts batch processing proxies with a number depending on the processor count.
        /// Creates initially one batch processing proxy for systems with less than four cores.
        /// Starts for systems with four or more cores two batch processing proxies in parallel.
        /// </summary>
        public void Start()
        {
            m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "Begin BatchProcessingManager.Start()");

            // Limits are read once per Start; a value of zero or below means "not configured" and
            // falls back to 1 for the minimum and no limit for the maximum.
            m_MinBatches = SchedulerHelperClass.RegistryKeyMinBatches;
            m_MaxBatches = SchedulerHelperClass.RegistryKeyMaxBatches;
            if (m_MinBatches <= 0)
            {
                m_MinBatches = 1;
            }
            if (m_MaxBatches <= 0)
            {
                m_MaxBatches = int.MaxValue;
            }
            // A minimum above the maximum is pulled down so the clamp cannot produce a target
            // above the maximum, e.g. Min=5, Max=3 gives a range of 3..3.
            if (m_MinBatches > m_MaxBatches)
            {
                m_MinBatches = m_MaxBatches;
            }

            if (System.Environment.ProcessorCount >= 4)
            {
                m_TargetBatchCount = 2;  //starting 2 concurrent batch processes
            }
            else
            {
                m_TargetBatchCount = 1; //one batch process for lower cores
            }

            // Holds the unclamped initial target only so the log can show the change, e.g. 2 -> 1
            // when Max=1.
            int InitialTargetBatchCount = m_TargetBatchCount;
            LimitTargetBatchCount();
            if (m_TargetBatchCount != InitialTargetBatchCount)
            {
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", InitialTargetBatchCount, m_TargetBatchCount, m_MinBatches, m_MaxBatches));
            }
            CreateBatchProcessingProxies(m_TargetBatchCount);
            m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "End BatchProcessingManager.Start()");
        }

        /// <summary>
        /// Terminates and removes all batch processing proxies.
        /// </summary>
        public void StopAll()
        {
            m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "Begin: StopAll");
            m_Mutex.WaitOne();
            
            // Zeroing the target makes every loop's MustStopProxy check see target < active count,
            // so proxies leave on their own as well as through RequestStop.
            m_TargetBatchCount = 0;
            m_MaxBatches = 0;
            m_MinBatches = 0;
            
            foreach (KeyValuePair<int, BatchProcessingProxy> Entry in this.m_ActiveProxyPool)
            {
                Entry.Value.RequestStop();
            }
            m_Mutex.ReleaseMutex();


            int iCount;
            do
            {
                // Polls once per second until every worker thread has removed its proxy from the
                // active pool and each removed proxy has been stopped on the thread pool; this
                // blocks indefinitely if a worker never reaches MustStopProxy.
                Thread.Sleep(1000);
                m_Mutex.WaitOne();
                iCount = m_ActiveProxyPool.Count + m_StoppedProxyPool.Count;
                m_Mutex.ReleaseMutex();
            }
            while (iCount > 0);

            m_Mutex.WaitOne();
            // After the wait the active pool is normally empty, so this only reaches proxies that
            // were still present when the poll ended.
            foreach (KeyValuePair<int, BatchProcessingProxy> Entry in this.m_ActiveProxyPool)
            {
                Entry.Value.Stop();
            }
            m_Mutex.ReleaseMutex();
            
            m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, "End: StopAll");
        }

        /// <summary>
        /// Creates and starts a given number of batch processing proxies.
        /// </summary>
        /// <param name="NumberOfNewProxies">number of additional batch processing proxies.</param>
        private void CreateBatchProcessingProxies(int NumberOfNewProxies)
        {
            int InitialCount = m_ActiveProxyPool.Count;
            // Creation stops at m_MaxBatches in total, e.g. 3 active, 4 requested, Max=5 creates
            // only 2.
            int LimitedNumberOfNewProxies = Math.Min(InitialCount + NumberOfNewProxies, m_MaxBatches);
            for (int i = InitialCount; i < LimitedNumberOfNewProxies; i++)
            {
                int ProxyID = GetNextId();
                //unique process pipe name for each batch processing process
                string SingleProcessBPPName = String.Format("net.pipe://localhost/BPP{0}-{1}", ProxyID, Guid.NewGuid());
                AddAndStartProxy(new BatchProcessingProxy(ProxyID, SingleProcessBPPName, m_BatchProcessingProcessPath, this));
            }
        }

        /// <summary>
        /// Synchronize the proxy list and start the new proxy.
        /// </summary>
        /// <param name="Proxy">the batch processing proxy instance</param>
        private void AddAndStartProxy(BatchProcessingProxy Proxy)
        {
            m_Mutex.WaitOne();
            try
            {
                // Registered before Start so that a worker thread calling MustStopProxy from inside
                // Start finds its own entry.
                m_ActiveProxyPool[Proxy.Id] = Proxy;
                Proxy.Start();
            }
            catch
            {
                // A proxy whose worker could not be started has no thread to remove it later.
                m_ActiveProxyPool.Remove(Proxy.Id);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Increments and returns a local counter to create unique names for the batch processing proxies.
        /// </summary>
        /// <returns>new unique id for a batch processing proxy</returns>
        private int GetNextId()
        {
            return Interlocked.Increment(ref m_Id);
        }

        /// <summary>
        /// Called within a batch processing thread to check whether the proxy must be stopped and replaced by a new one.
        /// </summary>
        /// <param name="ID">id of the batch processing proxy</param>
        /// <param name="bForceStop">force the stop immediately</param>
        /// <returns>true if thread may continue the loop, false if thread must exit the loop</returns>
        public bool MustStopProxy(int ID, bool bForceStop)
        {
            bool bRetVal = false;
            m_Mutex.WaitOne();
            try
            {
                // With several surplus proxies, each one that checks removes itself until the
                // active count equals the target.
                if (bForceStop || (m_TargetBatchCount < m_ActiveProxyPool.Count))
                {
                    bRetVal = true;
                    // Throws KeyNotFoundException if the id was already removed; the exception is
                    // logged and rethrown to the worker loop.
                    BatchProcessingProxy OldProxy = m_ActiveProxyPool[ID];

                    //remove old proxy with the ID
                    m_ActiveProxyPool.Remove(ID);
                    //old proxy will be stopped and removed in new thread
                    m_StoppedProxyPool.Add(ID, OldProxy);
                    // Stopping runs on the thread pool because Stop joins the worker thread, which
                    // is the caller here and would otherwise deadlock on itself.
                    ThreadPool.QueueUserWorkItem(WaitForBPPTermination, new BPPWaitArgs(ID, this));
                }
                else
                {
                    //continue processing batches
                    bRetVal = false;
                }
            }
            catch (Exception e)
            {
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_ERROR, string.Format("MustStopProxy: {0}", e.Message));
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }

            return bRetVal;
        }

        private static void WaitForBPPTermination(Object oArg)
        {
            BPPWaitArgs oWaitArgs = (BPPWaitArgs)oArg;
            oWaitArgs.m_oBPM.InternalWaitForBPPTermination(oWaitArgs.m_ID);
        }

        private void InternalWaitForBPPTermination(Int32 ID)
        {
            try
            {
                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("Start InternalWaitForBPPTermination: {0}", ID.ToString()));
                // The mutex is released before Stop so that the long join and process shutdown do
                // not block the other proxies.
                m_Mutex.WaitOne();

                BatchProcessingProxy OldProcess = m_StoppedProxyPool[ID];

                m_Mutex.ReleaseMutex();

                OldProcess.Stop();

                m_Mutex.WaitOne();
                m_StoppedProxyPool.Remove(ID);
                m_Mutex.ReleaseMutex();

                m_Logger.LogBatchProcessingManager(LogLevel.LOG_DEBUG, string.Format("End InternalWaitForBPPTermination: {0}", ID.ToString()));
            }
            catch (Exception oErr)
            {
                SchedulerLogger.GetInstance().LogBatchProcessingManager(LogLevel.LOG_ERROR, oErr.Message);
            }
        }

        /// <summary>
        /// Checks that the target number of batch processing proxies is within the possible range of numbers.
        /// </summary>
        private void LimitTargetBatchCount()
        {
            // The maximum is applied before the minimum, so the minimum wins if they conflict;
            // Start keeps Min <= Max to avoid that.
            if (m_TargetBatchCount > m_MaxBatches)
            {
                m_TargetBatchCount = m_MaxBatches;
            }
            if (m_TargetBatchCount < m_MinBatches)
            {
                m_TargetBatchCount = m_MinBatches;
            }
        }
    } //class BatchProcessingManager

    // used as parameter when a object is queued for deletion
    class BPPWaitArgs
    {
        public int m_ID = 0;
        public BatchProcessingManager m_oBPM = null;
        public BPPWaitArgs(Int32 ID, BatchProcessingManager oBPM)
        {
            m_ID = ID; m_oBPM = oBPM;
        }
    }
} //namespace Galtarix.Server.Scheduler
