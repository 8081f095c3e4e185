using System;
using System.Diagnostics;
using System.ServiceModel;
using System.Threading;
using Microsoft.Win32;

namespace FoX.KSMS
{
    /// <summary>
    /// The kinds of work a KSMS server serves. A host may serve several, and a caller may ask for
    /// several at once, so each is its own bit.
    /// </summary>
    [Flags]
    public enum eDBExecutionMode
    {
        eExecMode_KV = 1,
        eExecMode_KP = 2,
        eExecMode_KC = 4,
        eExecMode_KVS = 8
    }

    /// <summary>
    /// Stored in Exception.Data["KSMS_eExceptionType"] of the failures Hosts reports.
    /// </summary>
    public enum eExceptionType
    {
        eUnknownFailed,
        eFaultExceptionDuringRPC
    }

    public partial class Hosts
    {
        /// <summary>
        /// Reads an integer value from the registry; a missing key or value, or one that is no
        /// number, gives nDefault.
        /// </summary>
        private static int GetRegistryValue( string sFullKeyName, string sValueName, int nDefault )
        {
            try
            {
                object oValue = Registry.GetValue( sFullKeyName, sValueName, null );
                if( oValue != null )
                {
                    return Convert.ToInt32( oValue );
                }
            }
            catch( Exception )
            {
            }
            return nDefault;
        }

        /// <summary>
        /// Thread body started by MeasureHosts for one Host: times one call to its server through
        /// the host's proxy and stores it as the ping. A host that does not answer, or whose thread
        /// is aborted when the ping budget runs out, keeps its ping of -1.
        /// </summary>
        private void PingThread( object oHost )
        {
            Host cHost = ( Host ) oHost;
            try
            {
                Galtarix.KSMS.ClientInterface.KSMSQueryProxy Proxy = cHost.GetProxy();
                Stopwatch cWatch = Stopwatch.StartNew();
                Proxy.Ping();
                cHost.SetPing( ( int ) cWatch.ElapsedMilliseconds );
            }
            catch( ThreadAbortException )
            {
            }
            catch( Exception )
            {
            }
        }
    }

    public partial class Host
    {
        /// <summary>
        /// Closes the cached proxy, aborting it when it is faulted or will not close, and drops it.
        /// </summary>
        private void CloseProxy()
        {
            if( m_pCachedProxy == null )
            {
                return;
            }
            ICommunicationObject pChannel = ( ICommunicationObject ) m_pCachedProxy;
            m_pCachedProxy = null;
            try
            {
                if( pChannel.State == CommunicationState.Faulted )
                {
                    pChannel.Abort();
                }
                else
                {
                    pChannel.Close();
                }
            }
            catch( Exception )
            {
                pChannel.Abort();
            }
        }
    }
}
