using System;
using System.Diagnostics;
using Microsoft.Win32;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// The scheduler's settings in the registry and its performance counters.
    /// Settings are read on every access; an absent or unreadable value gives the value that makes
    /// the caller use its own default.
    /// </summary>
    public static class SchedulerHelperClass
    {
        /// <summary>Key under HKEY_LOCAL_MACHINE that holds the scheduler's settings.</summary>
        public const string RegistryKeyPath = @"SOFTWARE\Galtarix\Transformation\4.0\Scheduler";

        private const string CounterCategory = "Galtarix Server Scheduler";
        private static readonly object m_CounterLock = new object();
        private static PerformanceCounter m_NumberOfMailroomProcesses;
        private static PerformanceCounter m_NumberOfAutomaticRestarts;
        private static PerformanceCounter m_NumberOfAutomaticRestartsWithError;

        /// <summary>Lowest number of worker processes; 0 when not set (the manager then uses 1).</summary>
        public static int RegistryKeyMinBatches
        {
            get { return ReadInt("MinBatches", 0); }
        }

        /// <summary>Highest number of worker processes; 0 when not set (no limit).</summary>
        public static int RegistryKeyMaxBatches
        {
            get { return ReadInt("MaxBatches", 0); }
        }

        /// <summary>Batches a worker process completes before it is restarted; -1 when not set
        /// (the proxy then uses 1000), 0 for no restarts.</summary>
        public static int RegistryKeyMailroomProcessRestartCounter
        {
            get { return ReadInt("MailroomProcessRestartCounter", -1); }
        }

        /// <summary>Restarts after consecutive failing batches before a worker is given up; -1 when
        /// not set (the proxy then uses 2).</summary>
        public static int RegistryKeyMailroomProcessRetryOnError
        {
            get { return ReadInt("MailroomProcessRetryOnError", -1); }
        }

        /// <summary>1 = one batch for all cases, 2 = a separate batch per case, else single case.</summary>
        public static int RegistryKeyBatchMode
        {
            get { return ReadInt("BatchMode", 0); }
        }

        /// <summary>Worker processes running.</summary>
        public static PerformanceCounter NumberOfMailroomProcesses
        {
            get { return GetCounter(ref m_NumberOfMailroomProcesses, "NumberOfMailroomProcesses"); }
        }

        /// <summary>Restarts after the configured number of batches.</summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfMailroomProcess
        {
            get { return GetCounter(ref m_NumberOfAutomaticRestarts, "NumberOfAutomaticRestartsOfMailroomProcess"); }
        }

        /// <summary>Restarts after a failing batch.</summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfMailroomProcessWithError
        {
            get { return GetCounter(ref m_NumberOfAutomaticRestartsWithError, "NumberOfAutomaticRestartsOfMailroomProcessWithError"); }
        }

        private static int ReadInt(string Name, int Default)
        {
            try
            {
                using (RegistryKey Key = Registry.LocalMachine.OpenSubKey(RegistryKeyPath))
                {
                    object Value = (Key == null) ? null : Key.GetValue(Name);
                    return (Value == null) ? Default : Convert.ToInt32(Value);
                }
            }
            catch (Exception)
            {
                return Default;
            }
        }

        /// <summary>
        /// Opens a writable counter of the scheduler's category, creating the category first where it
        /// is missing. Throws where counters cannot be had (e.g. without the rights to create the
        /// category); the callers ignore counter failures.
        /// </summary>
        private static PerformanceCounter GetCounter(ref PerformanceCounter Counter, string Name)
        {
            lock (m_CounterLock)
            {
                if (Counter == null)
                {
                    if (!PerformanceCounterCategory.Exists(CounterCategory))
                    {
                        CounterCreationDataCollection Data = new CounterCreationDataCollection();
                        Data.Add(new CounterCreationData("NumberOfMailroomProcesses", "Worker processes running", PerformanceCounterType.NumberOfItems32));
                        Data.Add(new CounterCreationData("NumberOfAutomaticRestartsOfMailroomProcess", "Worker restarts after the configured number of batches", PerformanceCounterType.NumberOfItems32));
                        Data.Add(new CounterCreationData("NumberOfAutomaticRestartsOfMailroomProcessWithError", "Worker restarts after a failing batch", PerformanceCounterType.NumberOfItems32));
                        PerformanceCounterCategory.Create(CounterCategory, "Batch-processing worker processes of the scheduler", PerformanceCounterCategoryType.SingleInstance, Data);
                    }
                    Counter = new PerformanceCounter(CounterCategory, Name, false);
                }
                return Counter;
            }
        }
    }
}
