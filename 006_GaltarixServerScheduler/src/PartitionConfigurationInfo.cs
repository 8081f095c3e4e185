/*
 * Plain data holder pairing a target and a current count, both doubles, with a timestamp.
 */
using System;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    public class PartitionConfigurationInfo
    {
        public double TargetEPCount;
        public double CurrentEPCount;
        public DateTime Time;
    }
}
