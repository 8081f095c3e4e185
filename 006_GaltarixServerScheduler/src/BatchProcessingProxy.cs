using System;
using System.Linq;
using System.Threading;
using System.ServiceModel;
using System.Diagnostics;
using System.ServiceModel.Channels;

using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Used by the batch processing manager to encapsulate a batch processing process.
    /// </summary>
    class BatchProcessingProxy
    {
        private int m_Id = -1;              // id of the regarding thread
        private Process m_Process;          // the process behind the proxy
        private IBatchProcessingProcess m_BatchProcessingProcess = null;    // wcf proxy channel to the batch processing process
        private bool m_bRun = false;			// holds the readiness state of the thread. Batch processing will be stopped if not set to true.
        private Thread m_ProxyThread = null;     // the thread behind this object
        private ChannelFactory<IBatchProcessingProcess> m_factory;
        private BatchProcessingManager m_BatchProcessingManager = null;	//needed to synchronize replacement of a proxy
        private SchedulerLogger m_Logger = null;
        private string m_PipeName = null;
        private string m_BatchProcessingProcessPath;
        private const int RestartBatchesLimitDefault = 1000;
        private const int RetryOnErrorLimitDefault = 2;
        private const BatchMode BatchModeDefault = BatchMode.SINGLECASE;

        /// <summary>
        /// Negative registry values fall back to the defaults; zero disables restarts after a
        /// number of batches.
        /// </summary>
        private int m_RegRestartBatchesLimit = 0; //how many batches are processed until a restart is made (1000 by default, 0 -> no restart)
        /// <summary>
        /// Number of consecutive failing batches tolerated, each followed by a restart, before the
        /// worker loop gives up.
        /// </summary>
        private int m_RegRetryOnErrorLimit = 0; //how many times to try to restart in case of an the error
        private BatchMode m_BatchMode = BatchModeDefault;   //BatchMode to use a multi or single case batch
        private long m_BatchCounter = 0;    //counter of completed batches, not the number of single and successful batch processing sessions
        private int m_RestartCounter = 0;   //number of failing restarts

        /// <summary>
        /// Constructor. Used by the batch processing manager for each batch processing to start.
        /// </summary>
        /// <param name="Id">number of the batch processing proxy within the batch processing manager to create a unique name</param>
        /// <param name="BatchProcessingProcessPath">path to the batch processing worker application</param>
        public BatchProcessingProxy(int Id, string PipeName, string BatchProcessingProcessPath, BatchProcessingManager oBatchProcManger)
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Id = Id;
            m_PipeName = PipeName;
            m_BatchProcessingProcessPath = BatchProcessingProcessPath;
            m_BatchProcessingManager = oBatchProcManger;
            m_RegRestartBatchesLimit = SchedulerHelperClass.RegistryKeyMailroomProcessRestartCounter;
            m_RegRetryOnErrorLimit = SchedulerHelperClass.RegistryKeyMailroomProcessRetryOnError;

            if (0 > m_RegRestartBatchesLimit)
            {
                m_RegRestartBatchesLimit = RestartBatchesLimitDefault;
            }
            if (0 > m_RegRetryOnErrorLimit)
            {
                m_RegRetryOnErrorLimit = RetryOnErrorLimitDefault;
            }
            // Registry value 1 or 2 picks a mode; any other value uses single case.
            switch (SchedulerHelperClass.RegistryKeyBatchMode)
            {
                case 1:
                    m_BatchMode = BatchMode.ONE_BATCH_ALL_CASES;
                    break;
                case 2:
                    m_BatchMode = BatchMode.SEPARATE_BATCH_PER_CASE;
                    break;
                default:
                    m_BatchMode = BatchModeDefault;
                    break;
            }
        }

        /// <summary>
        /// Allows access to the id of the batch processing proxy.
        /// </summary>
        public int Id
        {
            get
            {
                return m_Id;
            }
        }

        /// <summary>
        /// Starts the batch processing worker application inclusive the worker thread.
        /// </summary>
        public void Start()
        {
            try
            {//increment the process counter 
                // Counter failures are swallowed so that monitoring never prevents a worker from
                // starting.
                SchedulerHelperClass.NumberOfMailroomProcesses.Increment();
            }
            catch { }

            StartInternal(true);
        }

        private void StartInternal(bool bStartThread)
        {
            try
            {
                if (m_Process != null)
                {// the process of a restarted worker has been ended before
                    m_Process.Dispose();
                }
                m_Process = new Process();
                m_Process.StartInfo.FileName = m_BatchProcessingProcessPath;
                m_Process.StartInfo.Arguments = m_PipeName;

                m_Process.Start();

                // Gives the new process time to open its pipe host before connecting; the retry
                // loop below covers slower starts.
                Thread.Sleep(2000);
                m_Logger.LogBatchProcessingProxy(LogLevel.LOG_INFO, m_Id, "Start new Process with PID: " +
                    m_Process.Id.ToString() + ", Pipename: " + m_PipeName + ", BatchProcesingProcessPath: " + m_BatchProcessingProcessPath +
                    ", BatchMode: " + m_BatchMode);

                NetNamedPipeBinding pipeBinding = new NetNamedPipeBinding();
                // A 24-hour send timeout lets long-running calls such as WaitForBatchCompletion
                // run without the channel timing out.
                pipeBinding.SendTimeout = new TimeSpan(24, 0, 0);
                EndpointAddress address = new EndpointAddress(m_PipeName);

                long timeout = 20000;
                Stopwatch watch = new Stopwatch();
                watch.Start();

                m_factory = new ChannelFactory<IBatchProcessingProcess>(pipeBinding, address);
                while (true)
                {
                    try
                    {
                        m_BatchProcessingProcess = m_factory.CreateChannel();
                        // InitProcess is the first real call over the channel, so failing to
                        // connect shows up here and is retried every 100 ms for up to 20 s of
                        // total elapsed time.
                        InitProcess();
                        break;
                    }
                    catch
                    {
                        if (watch.ElapsedMilliseconds > timeout)
                            throw;
                    }
                    Thread.Sleep(100);
                }

                watch.Stop();
                // Restart passes false because the existing worker thread continues with the new
                // channel.
                if (bStartThread)
                {
                    Run();
                }
            }
            catch (Exception oErr)
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.LOG_ERROR, m_Id, oErr.Message);
                try
                {// not to leave a worker process behind that could not be reached
                    if (!m_Process.HasExited)
                    {
                        m_Process.Kill();
                    }
                }
                catch { }
                throw;
            }
        }

        /// <summary>
        /// Terminates batch processing worker application and it's thread.
        /// </summary>
        public void Stop()
        {
            StopInternal(true);

            try
            {//decrement the process counter 
                SchedulerHelperClass.NumberOfMailroomProcesses.Decrement();
            }
            catch { }

        }

        /// <summary>
        /// Only clears the flag; the loop then cancels any batch in progress and exits on its next
        /// pass.
        /// </summary>
        public void RequestStop()
        {
            m_bRun = false;
        }

        private void StopInternal(bool bStopThread)
        {
            try
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.LOG_INFO, m_Id, "Terminate batch processing process.");

                if (bStopThread)
                {
                    //request termination of the thread loop
                    m_bRun = false;

                    // wait for termination of the thread
                    m_ProxyThread.Join();
                }
                // Asks the worker process to exit cleanly; if that fails, the finally block kills
                // the process.
                m_BatchProcessingProcess.QuitProcess();
            }
            catch (Exception oErr)
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.LOG_WARNING, m_Id, oErr.Message);
            }
            finally
            {
                // not to leave a zombie process behind
                if (!m_Process.HasExited)
                {
                    m_Process.Kill();
                }
            }

            try
            {
                // close the proxy channel
                m_factory.Close(new TimeSpan(0, 0, 1));
            }
            catch
            {
                try
                {
                    m_factory.Abort();
                }
                catch (Exception oErr)
                {
                    m_Logger.LogBatchProcessingProxy(LogLevel.LOG_WARNING, m_Id, oErr.Message);
                }
            }
        }

        /// <summary>
        /// Runs a worker thread to process batches retrieved from the batch processing worker application.
        /// </summary>
        public void Run()
        {
            m_bRun = true;
            m_ProxyThread = new Thread(RunLoop);
            m_ProxyThread.Name = "BatchProcessingProxy";
            m_ProxyThread.Start(this);

            m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "Start worker Thread");
        }

        /// <summary>
        /// Restarts the batch processing process replacing the batch processing proxy instance.
        /// </summary>
        private void Restart()
        {
            m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "Restart");
            // The thread is not joined here because Restart runs on the worker thread itself.
            StopInternal(false);
            
            //batch processing process will be automatically restarted with pending batches
            try
            {//increment the restart counter 
                SchedulerHelperClass.NumberOfAutomaticRestartsOfMailroomProcess.Increment();
            }
            catch { }
            StartInternal(false);
        }

        /// <summary>
        /// Working thread method. Used for batch processing (fetch and work) concurrently with other working threads
        /// while sharing common resources. Terminates when the member variable m_bRun is set to false.
        /// </summary>
        /// <param name="parameter">calling batch processing proxy instance</param>
        private static void RunLoop(object parameter)
        {
            // Any exception escaping the loop is logged here so it does not end the service
            // process as an unhandled thread exception.
            BatchProcessingProxy Proxy = parameter as BatchProcessingProxy;

            try
            {
                Proxy.BatchLoop();
            }
            catch (Exception oErr)
            {
                SchedulerLogger.GetInstance().LogBatchProcessingProxy(LogLevel.LOG_ERROR, Proxy.m_Id, oErr.Message);
            }
        }

        /// <summary>
        /// Encapsulating method. Called in worker thread environment to process batches in a loop until termination
        /// is requested.
        /// </summary>
        private void BatchLoop()
        {
            bool bTerminationRequested = false;
            bool bNoBatchFound = false;
            m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "Start BatchLoop");
            while (m_bRun)
            {
                try
                {
                    // A 10-second wait slice lets the loop notice a stop request during a long
                    // batch.
                    TimeSpan timeout = new TimeSpan(0, 0, 10);
                    eBatchCompletionState eBCS;
                    bool bCancel = false;

                    if (!bNoBatchFound)
                    {
                        m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "Batch processing started");
                    }

                    m_BatchProcessingProcess.StartProcessNextBatch();

                    do //for cancel request
                    {
                        eBCS = m_BatchProcessingProcess.WaitForBatchCompletion(timeout);
                        // A stop request cancels the active batch only once, then keeps waiting
                        // until the worker reports a state other than timeout.
                        if (eBCS == eBatchCompletionState.BCOMPS_REQUEST_TIMEOUT && !m_bRun)
                        {
                            if (!bCancel)
                            {
                                m_BatchProcessingProcess.CancelActiveBatch();
                                bCancel = true;
                            }
                        }
                        else
                        {
                            // Checked once per completion result; after a true result this thread
                            // must not call MustStopProxy again because its id is no longer in the
                            // active pool.
                            if (!bTerminationRequested && m_BatchProcessingManager.MustStopProxy(m_Id, false))
                            {
                                bTerminationRequested = true;
                                break;
                            }
                            if (eBCS == eBatchCompletionState.BCOMPS_NO_BATCH_FOUND)
                            {
                                if (!bNoBatchFound)
                                {
                                    m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "No more batches");
                                }
                                bNoBatchFound = true;
                                // Back off for 10 s while no batch is available; only the first of
                                // several empty results is logged.
                                Thread.Sleep(10000);
                            }
                            if (eBCS == eBatchCompletionState.BCOMPS_BATCH_COMPLETED)
                            {
                                bNoBatchFound = false;
                                if (m_RegRestartBatchesLimit > 0)
                                {
                                    m_BatchCounter++;
                                    // With a limit of 1000, the 1000th completed batch triggers a
                                    // restart and resets the count.
                                    if (m_BatchCounter >= m_RegRestartBatchesLimit)
                                    {
                                        m_BatchCounter = 0;
                                        Restart();
                                    }
                                }
                                m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "Batch processing finished");
                            }
                        }
                    } while (eBCS == eBatchCompletionState.BCOMPS_REQUEST_TIMEOUT);
                    // Reached only after a batch round without exception, so the retry limit
                    // counts consecutive failures only.
                    m_RestartCounter = 0;  //restart count required for ping-pong restarts between some errors per batch
                    //+m_BatchCounter is for maximum number of batches between restarts
                }
                catch (Exception oErr)
                {
                    m_RestartCounter++;
                    // With a limit of 2, the first two consecutive errors restart the process and
                    // the third ends the loop.
                    if (m_RestartCounter <= m_RegRetryOnErrorLimit)    //m_RegRetryOnErrorLimit restarts are accepted
                    {
                        m_Logger.LogBatchProcessingProxy(LogLevel.LOG_WARNING, m_Id, oErr.Message);
                        try
                        {//increment the restart counter 
                            SchedulerHelperClass.NumberOfAutomaticRestartsOfMailroomProcessWithError.Increment();
                        }
                        catch { }
                        try
                        {
                            Restart();
                        }
                        catch (Exception oRestartErr)
                        {// a worker that cannot be restarted leaves the pool
                            m_Logger.LogBatchProcessingProxy(LogLevel.LOG_ERROR, m_Id, oRestartErr.Message);
                            bTerminationRequested = m_BatchProcessingManager.MustStopProxy(m_Id, true);
                            break;
                        }
                    }
                    else
                    {
                        m_Logger.LogBatchProcessingProxy(LogLevel.LOG_ERROR, m_Id, oErr.Message);
                        break;
                    }
                }
            }

            if (bTerminationRequested == false)
            {
                // Loops ended by stop or error still deregister here; a process that has already
                // exited forces removal even if the target would keep it.
                m_BatchProcessingManager.MustStopProxy(m_Id, m_Process.HasExited);
            }

            m_Logger.LogBatchProcessingProxy(LogLevel.LOG_DEBUG, m_Id, "End BatchLoop");
        }

        private void InitProcess()
        {
            BatchProcessingInfo info = new BatchProcessingInfo();
            // Lets the worker process identify the scheduler process it belongs to.
            info.SchedulerProcessID = Process.GetCurrentProcess().Id;
            info.BatchMode = m_BatchMode;
            m_BatchProcessingProcess.InitializeProcess(info);
        }
    } //class BatchProcessingProxy

} //namespace Galtarix.Server.Scheduler
