/*
 * Keeps an ordered list of KSMS server hosts, picks one for a requested execution mode and returns
 * a cached query proxy to it. GetHost with index -1 keeps hosts whose mode flags overlap the
 * request and that are not marked dead. It pings any of those still unmeasured on parallel threads
 * under one shared timeout, then returns the fastest. TryFailed tags a failure with its hostname
 * and demotes the host so later picks skip it, and CanTry reports whether any live host remains.
 * Reset and ResetAll revive hosts and clear their ping so they are measured again.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Microsoft.Win32;
using System.ServiceModel;

namespace FoX.KSMS
{
    public partial class Hosts
    {
        public Hosts()
        {
            m_plHosts = new List<Host>();
            // 10000 is passed as the default to the registry lookup; the result is the total
            // milliseconds MeasureHosts may wait for all ping threads together, not a per-host
            // limit.
            m_PingTimeOut = GetRegistryValue( "HKEY_LOCAL_MACHINE\\SOFTWARE\\Galtarix\\Transformation\\4.0\\RemoteFuzzyDatabaseServer",
                                            "PingTimeOut", 10000 );
        }

        public Galtarix.KSMS.ClientInterface.KSMSQueryProxy GetProxy()
        {
            // Requests all four mode flags, so any live host carrying at least one of them can be
            // chosen.
            return GetProxy( eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KP | eDBExecutionMode.eExecMode_KC | eDBExecutionMode.eExecMode_KVS );
        }

        public Galtarix.KSMS.ClientInterface.KSMSQueryProxy GetProxy( eDBExecutionMode eMode )
        {
            return GetHost( eMode ).GetProxy();
        }

        /// <summary>
        /// Direct list access; an out-of-range index throws ArgumentOutOfRangeException from List.
        /// </summary>
        public Host GetHost( int nIndex )
        {
            return m_plHosts[ nIndex ];
        }

        public Host GetHost( eDBExecutionMode eMode )
        {
            return GetHost( eMode, -1 );
        }

        /// <summary>
        /// Index -1 means choose automatically; any other value returns that host even if it is
        /// dead or does not match eMode.
        /// </summary>
        public Host GetHost( eDBExecutionMode eMode, int nHostIndex )
        {
            Host cHost;
            if( nHostIndex == -1 )
            {
                List<Host> plNotMeasured;
                plNotMeasured = null;
                for( int n = 0; n < GetHostCount(); ++n )
                {
                    Host cTmpHost = m_plHosts[ n ];
                    // A host qualifies when its flags share at least one bit with eMode, it is not
                    // dead, and its ping is still -1 (unmeasured).
                    if( ( cTmpHost.GetDBExecutionMode() & eMode ) > 0 && !cTmpHost.IsDead() && cTmpHost.GetPing() == -1 )
                    {
                        if( plNotMeasured == null )
                        {
                            plNotMeasured = new List<Host>();
                        }
                        plNotMeasured.Add( cTmpHost );
                    }
                }
                if( plNotMeasured != null )
                {
                    // MeasureHosts re-scans the list itself with the same test, so the collected
                    // list only serves to decide whether measuring is needed at all.
                    MeasureHosts( eMode );
                }

                // Sort them by priority with ping.
                List<Host> plAvailableHosts = new List<Host>();
                for( int n = 0; n < GetHostCount(); ++n )
                {
                    Host cTmpHost = m_plHosts[ n ];
                    if( ( cTmpHost.GetDBExecutionMode() & eMode ) > 0 && !cTmpHost.IsDead() )
                    {
                        plAvailableHosts.Add( cTmpHost );
                    }
                }
                // Reached when every matching host has been demoted, no host carries the requested
                // flags, or the list is empty; the Data entry lets callers classify the failure.
                if( plAvailableHosts.Count == 0 )
                {
                    Exception e = new Exception( "TODO: No KSMS available that is configured for that mode, or none exists or is unreachable" );
                    e.Data.Add( "KSMS_eExceptionType", eExceptionType.eUnknownFailed );
                    throw e;
                }
                // Hosts still at -1 after measuring sort after all measured ones, so an unmeasured
                // host is only picked when none was measured; List.Sort is unstable, so hosts with
                // equal pings may come out in any order.
                plAvailableHosts.Sort( Host.CompareByPingTime );

                cHost = plAvailableHosts[ 0 ];
            }
            else
            {
                cHost = m_plHosts[ nHostIndex ];
            }
            return cHost;
        }

        public void ResetAll()
        {
            for( int n = 0; n < GetHostCount(); ++n )
            {
                Host cHost = m_plHosts[ n ];
                cHost.Reset();
            }
        }

        public void Reset( int nHostIndex )
        {
            m_plHosts[ nHostIndex ].Reset();
        }

        public int GetHostCount()
        {
            return m_plHosts.Count;
        }

        public void AddHost( string sHostname, int nPort, eDBExecutionMode eMode, string sInstance )
        {
            m_plHosts.Add( new Host( sHostname, nPort, eMode, sInstance ) );
        }

        public void RemoveHost( int nIndex )
        {
            m_plHosts.RemoveAt( nIndex );
        }

        /// <summary>
        /// Insert happens on the already shortened list. Example: [A,B,C] with nFrom 0 and nTo 2
        /// becomes [B,C] and then [B,C,A]; nFrom 2 and nTo 0 gives [C,A,B].
        /// </summary>
        public void MoveHost( int nFrom, int nTo )
        {
            Host cHost = null;
            cHost = GetHost( nFrom );
            RemoveHost( nFrom );
            m_plHosts.Insert( nTo, cHost );
        }

        public bool CanTry( eDBExecutionMode eMode )
        {
            if( m_plHosts.Count == 0 )
                return false;

            for( int n = 0; n < GetHostCount(); ++n )
            {
                Host cHost = m_plHosts[ n ];
                if( ( cHost.GetDBExecutionMode() & eMode ) > 0 && !cHost.IsDead() )
                {
                    return true;
                }
            }
            return false;            
        }

        /// <summary>
        /// When a live matching host exists, rfEx is left untouched and true is returned.
        /// </summary>
        public bool CanTry( eDBExecutionMode eMode, ref Exception rfEx )
        {
            if( m_plHosts.Count == 0 )
            {
                rfEx = new Exception( "No hosts defined" );
                return false;
            }

            for( int n = 0; n < GetHostCount(); ++n )
            {
                Host cHost = m_plHosts[ n ];
                if( ( cHost.GetDBExecutionMode() & eMode ) > 0 && !cHost.IsDead() )
                {
                    return true;
                }
            }
            // The type is compared exactly, so only a plain FaultException keeps the caller's
            // exception; subclasses such as generic FaultException<T> fall through and are
            // replaced.
            if( rfEx != null && rfEx.GetType() == typeof( System.ServiceModel.FaultException ) )
            {
                // IDictionary.Add throws if the key is already present, so a FaultException passed
                // in twice would fail here.
                rfEx.Data.Add( "KSMS_eExceptionType", eExceptionType.eFaultExceptionDuringRPC );
                return false;
            }
            else
            {
                rfEx = new Exception( "Internal: No hosts available in the current application mode" );
                rfEx.Data.Add( "KSMS_eExceptionType", eExceptionType.eUnknownFailed );
                return false;
            }
        }

        public void TryFailed( Host pHost, Exception pEx )
        {
            if( pHost != null )
            {
                if( pEx != null )
                {
                    // Removed first because Data.Add throws on a duplicate key, which would happen
                    // when the same exception is reported for a second host.
                    if( pEx.Data.Contains( "KSMS_hostname" ) )
                        pEx.Data.Remove( "KSMS_hostname" );
                    if( !String.IsNullOrEmpty( pHost.GetHostname() ) )
                        pEx.Data.Add( "KSMS_hostname", pHost.GetHostname() );
                }
                // A demoted host stays excluded from GetHost and CanTry until Reset or ResetAll
                // clears its dead flag.
                pHost.Demote();
            }
        }
        
        // PRIVATE METHODS

        private void MeasureHosts( eDBExecutionMode eMode )
        {
            Host cHost;
            int nCalculatedTimeout;
            List<System.Threading.Thread> plOfWorkingThreads = null;
            cHost = null;
            plOfWorkingThreads = new List<System.Threading.Thread>();
            for( int n = 0; n < GetHostCount(); ++n )
            {
                cHost = m_plHosts[ n ];
                // Same selection as GetHost's unmeasured check: one thread per matching, live,
                // unmeasured host, each started with its Host as the argument.
                if( ( cHost.GetDBExecutionMode() & eMode) > 0 && !cHost.IsDead() && cHost.GetPing() == -1 )
                {
                    ParameterizedThreadStart dChildThreadStart = new ParameterizedThreadStart( PingThread );
                    Thread cThread = new Thread( dChildThreadStart );
                    cThread.Name = "Ping: " + cHost.GetHostname() + ":" + cHost.GetPort().ToString();
                    plOfWorkingThreads.Add( cThread );
                    cThread.Start( cHost );
                }
            }
            // The first Join may use the whole budget; later Joins get only what remains of it.
            nCalculatedTimeout = m_PingTimeOut;

            DateTime cStart;
            cStart = DateTime.Now;
            for( int n = 0; n < plOfWorkingThreads.Count; ++n )
            {
                if( !plOfWorkingThreads[ n ].Join( nCalculatedTimeout ) )
                {
                    // A timed-out thread is aborted; its host keeps whatever ping PingThread had
                    // set, possibly still -1.
                    plOfWorkingThreads[ n ].Abort();
                    nCalculatedTimeout = 0;
                }

                DateTime cNow;
                cNow = DateTime.Now;


                TimeSpan cTimeSpan = cNow.Subtract( cStart );
                // The elapsed time is measured from before the first Join, so the remainder is the
                // budget less the total time so far.
                nCalculatedTimeout = m_PingTimeOut - Math.Abs( (int) cTimeSpan.TotalMilliseconds );
                // Example: budget 10000 ms, 4000 ms elapsed after the first Join gives 6000 ms for
                // the next; once 10000 ms or more has passed, later Joins use 0 and only collect
                // threads that have already finished.
                if( nCalculatedTimeout < 0 )
                {
                    nCalculatedTimeout = 0;
                }
            }
        }

        private int m_nTry;
        List< Host > m_plHosts;

        int m_PingTimeOut;
    };

    public partial class Host
    {
        public Host( string sHostname, int nPort, eDBExecutionMode eMode, string sInstanceName)
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = sInstanceName;
            m_eDBExecutionMode = eMode;
            m_pCachedProxy = null;
        }

        /// <summary>
        /// Unlike the parameterless constructor, this and the other argument-taking constructors
        /// leave the dead flag at its default false, so the host is eligible at once.
        /// </summary>
        public Host( string sHostname, int nPort, string sInstanceName )
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = sInstanceName;
            m_eDBExecutionMode = eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KP | eDBExecutionMode.eExecMode_KC | eDBExecutionMode.eExecMode_KVS;
            m_pCachedProxy = null;
        }

        public Host( string sHostname, int nPort )
        {
            m_nPing = -1;
            m_sHostname = sHostname;
            m_nPort = nPort;
            m_sInstanceName = "Default";
            m_eDBExecutionMode = eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KP | eDBExecutionMode.eExecMode_KC | eDBExecutionMode.eExecMode_KVS;
            m_pCachedProxy = null;
        }

        /// <summary>
        /// Starts dead with an empty hostname, so it is never selected, and InitProxy would throw
        /// until a hostname is set and Reset clears the flag.
        /// </summary>
        public Host()
        {
            m_nPing = -1;
            m_sHostname = string.Empty;
            m_nPort = 22000;
            m_sInstanceName = "Default";
            m_eDBExecutionMode = eDBExecutionMode.eExecMode_KV | eDBExecutionMode.eExecMode_KP | eDBExecutionMode.eExecMode_KC | eDBExecutionMode.eExecMode_KVS;
            m_bIsDead = true;
            m_pCachedProxy = null;
        }

        public bool IsDead()
        {
            return m_bIsDead;
        }

        public void SetIsDead( bool bIsDead )
        {
             m_bIsDead = bIsDead;
        }

        /// <summary>
        /// Orders ascending by ping with -1 (unmeasured) placed last. Example: pings 30, -1, 12
        /// sort to 12, 30, -1.
        /// </summary>
        public static int CompareByPingTime( Host pLeftHost, Host pRightHost )
        {
            if( pLeftHost.GetPing() == pRightHost.GetPing() )
            {
                return 0;   // Left is equal to right.
            }
            else if( pLeftHost.GetPing() == -1 )
            {
                return 1;   // Left is greater than right. (right is first).
            }
            else if( pRightHost.GetPing() == -1 )
            {
                return -1; // Left is less than right. (left is first).
            }
            else if( pLeftHost.GetPing() < pRightHost.GetPing() )
            {
                return -1;  // Left is less than right. ( left is first ).
            }
            else
            {
                return 1;   // Left is greater than right. ( right is first ).
            }
        }

        /// <summary>
        /// Produces "host;port;instance;database", for example "srv;22000;Default;Sales";
        /// GetDatabasenameFromContext reads back the fourth field.
        /// </summary>
        public string GetContext( string sDatabaseName )
        {
            return m_sHostname + ";" + m_nPort + ";" + m_sInstanceName + ";" + sDatabaseName;
        }

        static public string GetDatabasenameFromContext( string sContext )
        {
            char[] delimiterChars = { ';' };

            string[] words = sContext.Split( delimiterChars );

            // Returns "Sales" for the example above; a database name that itself contains ';'
            // comes back cut at that character, and fewer than four fields throws
            // IndexOutOfRangeException.
            return words[ 3 ];
        }

        public void SetHostname( string sHostname )
        {
            // Only an actual change resets the host, dropping its proxy and ping and reviving it.
            if( sHostname != m_sHostname )
            {
                m_sHostname = sHostname;
                Reset();
            }
        }

        public string GetHostname()
        {
            return m_sHostname;
        }

        /// <summary>
        /// Unlike hostname and port, changing the instance keeps the cached proxy, ping and dead
        /// flag as they are.
        /// </summary>
        public void SetInstanceName( string sInstanceName )
        {
            m_sInstanceName = sInstanceName;
        }

        public string GetInstanceName()
        {
            return m_sInstanceName;
        }

        public void SetPortW( int nPort )
        {
            if( nPort != m_nPort )
            {
                m_nPort = nPort;
                Reset();
            }
        }

        public int GetPort()
        {
            return m_nPort;
        }

        public void SetPing( int nPing )
        {
            m_nPing = nPing;
        }

        public int GetPing()
        {
            return m_nPing;
        }

        public void SetDBExecutionMode( eDBExecutionMode eMode )
        {
            m_eDBExecutionMode = eMode;
        }

        public eDBExecutionMode GetDBExecutionMode()
        {
            return m_eDBExecutionMode;
        }

        public void Reset()
        {
            CloseProxy();
            SetPing( -1 );
            SetIsDead( false );
        }

        public Galtarix.KSMS.ClientInterface.KSMSQueryProxy GetProxy()
        {
            if( m_pCachedProxy != null )
            {
                var state = ( ( ICommunicationObject ) m_pCachedProxy ).State;
               
                // Proxies in the Opening, Opened or Closing state are reused; only unopened,
                // closed or faulted ones are replaced by a new connection.
                if( state == CommunicationState.Created ||
                    state == CommunicationState.Closed ||
                    state == CommunicationState.Faulted
                    )
                {
                    InitProxy();
                }
            }
            else
            {
                InitProxy();
            }
            return m_pCachedProxy;
        }

        private void InitProxy()
        {
            // Checks use the stored values; a null hostname or instance passes these equality
            // tests and reaches Connect.
            if( GetHostname() == string.Empty )
            {
                throw new Exception( "No hostname defined." );
            }
            if( GetInstanceName() == string.Empty )
            {
                throw new Exception( "No instance defined." );
            }
            if( GetPort() < 1 )
            {
                throw new Exception( "No port defined." );
            }

            m_pCachedProxy = Galtarix.KSMS.ClientInterface.ConnectionHelper.Connect( GetHostname(), GetInstanceName(), GetPort() );
        }

        /// <summary>
        /// Called from TryFailed; pairs with Reset, which reverses it.
        /// </summary>
        public void Demote()
        {
            CloseProxy();
            SetIsDead( true );
        }

        
        private eDBExecutionMode m_eDBExecutionMode;
        private bool m_bIsDead;
        
        int m_nPing;
        private string m_sHostname;
        private int m_nPort;
        private string m_sInstanceName;
        private Galtarix.KSMS.ClientInterface.KSMSQueryProxy m_pCachedProxy;
    }
}
