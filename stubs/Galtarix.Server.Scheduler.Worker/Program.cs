// Stand-in for the batch-processing worker process that the scheduler (part 006) starts once per
// BatchProcessingProxy. It hosts IBatchProcessingProcess at the endpoint address given as its
// argument; a "batch" is a file taken from the folder named by the BatchFolder setting and moved to
// the DoneFolder. Not the maker's worker.
using System;
using System.Configuration;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler.Worker
{
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.Error.WriteLine("usage: Galtarix.Server.Scheduler.Worker <endpoint address>");
                return 2;
            }
            BatchWorker worker = new BatchWorker(SettingFolder("BatchFolder"), SettingFolder("DoneFolder"));
            using (ServiceHost host = new ServiceHost(worker))
            {
                // the scheduler's own binding; a session lasts as long as the worker
                NetNamedPipeBinding binding = new NetNamedPipeBinding();
                binding.ReceiveTimeout = TimeSpan.MaxValue;
                binding.SendTimeout = new TimeSpan(24, 0, 0);
                host.AddServiceEndpoint(typeof(IBatchProcessingProcess), binding, args[0]);
                host.Open();
                Console.WriteLine("worker: listening at " + args[0]);
                worker.QuitRequested.WaitOne();
                // lets the reply to QuitProcess go out before the process ends
                host.Close(TimeSpan.FromSeconds(5));
            }
            Console.WriteLine("worker: ended");
            return 0;
        }

        static string SettingFolder(string Key)
        {
            return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings[Key]));
        }
    }

    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    class BatchWorker : IBatchProcessingProcess
    {
        private readonly string m_BatchFolder;
        private readonly string m_DoneFolder;
        private readonly ManualResetEvent m_BatchEnded = new ManualResetEvent(true);
        private eBatchCompletionState m_Result = eBatchCompletionState.BCOMPS_NO_BATCH_FOUND;
        private Exception m_Error;
        private volatile bool m_Cancel;

        public readonly ManualResetEvent QuitRequested = new ManualResetEvent(false);

        public BatchWorker(string BatchFolder, string DoneFolder)
        {
            m_BatchFolder = BatchFolder;
            m_DoneFolder = DoneFolder;
        }

        public void InitializeProcess(BatchProcessingInfo info)
        {
            Console.WriteLine("worker: serving scheduler process {0}, batch mode {1}, batches from {2}",
                info.SchedulerProcessID, info.BatchMode, m_BatchFolder);
        }

        public void StartProcessNextBatch()
        {
            m_BatchEnded.Reset();
            m_Cancel = false;
            ThreadPool.QueueUserWorkItem(ProcessNextBatch);
        }

        private void ProcessNextBatch(object State)
        {
            m_Result = eBatchCompletionState.BCOMPS_NO_BATCH_FOUND;
            m_Error = null;
            try
            {
                string Batch = Directory.Exists(m_BatchFolder)
                    ? Directory.GetFiles(m_BatchFolder).OrderBy(f => f, StringComparer.Ordinal).FirstOrDefault()
                    : null;
                // a batch cancelled before it was taken stays in the folder
                if (Batch != null && !m_Cancel)
                {
                    Directory.CreateDirectory(m_DoneFolder);
                    string Done = Path.Combine(m_DoneFolder, Path.GetFileName(Batch));
                    if (File.Exists(Done))
                    {
                        File.Delete(Done);  // a batch of the same name done before
                    }
                    File.Move(Batch, Done);
                    m_Result = eBatchCompletionState.BCOMPS_BATCH_COMPLETED;
                    Console.WriteLine("worker: batch {0} done", Path.GetFileName(Batch));
                }
            }
            catch (Exception oErr)
            {
                m_Error = oErr;
            }
            m_BatchEnded.Set();
        }

        public eBatchCompletionState WaitForBatchCompletion(TimeSpan timeout)
        {
            if (!m_BatchEnded.WaitOne(timeout))
            {
                return eBatchCompletionState.BCOMPS_REQUEST_TIMEOUT;
            }
            if (m_Error != null)
            {
                throw new FaultException("Batch failed: " + m_Error.Message);
            }
            return m_Result;
        }

        public void CancelActiveBatch()
        {
            m_Cancel = true;
        }

        public void QuitProcess()
        {
            QuitRequested.Set();
        }
    }
}
