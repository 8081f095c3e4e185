// Stand-in for Galtarix.Server.Scheduler.Interface, the contract between the scheduler and its
// batch-processing worker processes, and the task types of the scheduler's clients. Only the members
// part 006 uses; not the maker's library.
using System;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// How a worker groups the cases of a batch; sent to the worker with BatchProcessingInfo.
    /// </summary>
    [DataContract]
    public enum BatchMode
    {
        [EnumMember] SINGLECASE = 0,
        [EnumMember] ONE_BATCH_ALL_CASES = 1,
        [EnumMember] SEPARATE_BATCH_PER_CASE = 2
    }

    /// <summary>
    /// State of the worker's current batch, as answered by WaitForBatchCompletion.
    /// </summary>
    [DataContract]
    public enum eBatchCompletionState
    {
        [EnumMember] BCOMPS_REQUEST_TIMEOUT,
        [EnumMember] BCOMPS_NO_BATCH_FOUND,
        [EnumMember] BCOMPS_BATCH_COMPLETED
    }

    /// <summary>
    /// What the scheduler tells a worker when it has connected.
    /// </summary>
    [DataContract]
    public class BatchProcessingInfo
    {
        [DataMember]
        public int SchedulerProcessID { get; set; }

        [DataMember]
        public BatchMode BatchMode { get; set; }
    }

    /// <summary>
    /// A worker process: the scheduler starts it with its endpoint address and drives it batch by batch.
    /// One instance serves the scheduler for the life of the process.
    /// </summary>
    [ServiceContract]
    public interface IBatchProcessingProcess
    {
        [OperationContract]
        void InitializeProcess(BatchProcessingInfo info);

        /// <summary>Begins the next batch and returns at once.</summary>
        [OperationContract]
        void StartProcessNextBatch();

        /// <summary>Waits at most timeout for the batch begun last.</summary>
        [OperationContract]
        eBatchCompletionState WaitForBatchCompletion(TimeSpan timeout);

        [OperationContract]
        void CancelActiveBatch();

        /// <summary>Ends the worker process.</summary>
        [OperationContract]
        void QuitProcess();
    }

    /// <summary>
    /// Result code of a client's task.
    /// </summary>
    [DataContract]
    public enum eReturnCode
    {
        [EnumMember] BATCH_PROC_OK = 0,
        [EnumMember] BATCH_PROC_INTERNAL_ERROR
    }

    /// <summary>
    /// A task as a client of the scheduler sees it.
    /// </summary>
    [DataContract]
    public class SchedulerTask
    {
        [DataMember]
        public eReturnCode ErrorCode { get; set; }
    }
}
