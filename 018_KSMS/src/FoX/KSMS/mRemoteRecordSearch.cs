using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Net.Sockets;

namespace FoX.KSMS
{
    /// <summary>
    /// Class representing a KSMS Search As a Service.
    /// The methods provided by this class are wrappers around the the KSMS WCF service calls.
    /// </summary>
    public class mRemoteRecordSearch : Galtarix.he, IDisposable
    {
        private int m_nDatabaseRevisionNumber;
        private eScriptExecutionMode m_eScriptExecutionMode;
        private Hosts m_pHosts;
        private Host m_pLastUsedHost;
        private Galtarix.KSMS.DatabaseProperties m_pCachedDatabaseProperties;
        private readonly Galtarix.hf m_oCache;
        private int m_nPiggyBackRecords;
        private bool m_bLogStats;
        private bool m_bFallBeakCacheNeedsUpdate;
        private int m_nCacheSize;

        /// <summary>
        /// Transforms the script execution mode into KSMSClient.eDBExecutionMode
        /// Invalid executionModes results in an exception beeing thrown.
        /// </summary>
        private eDBExecutionMode GetDBExecutionMode()
        {
            // The script mode is reduced to one of the three host modes that GetHost uses to
            // choose a server.
            switch (m_eScriptExecutionMode)
            {
                case eScriptExecutionMode.eNoWrite:
                    return eDBExecutionMode.eNone;

                case eScriptExecutionMode.eReadOnlyScript:
                case eScriptExecutionMode.eWriteOnCloseOnlyScript:
                    return eDBExecutionMode.eReadOnly;

                case eScriptExecutionMode.eReadWriteScript:
                case eScriptExecutionMode.eNoWriteÜdateStatScript:
                case eScriptExecutionMode.eNoWriteStoreStatScript:
                case eScriptExecutionMode.eNoWriteUpdateStatMultipleSearchScript:
                case eScriptExecutionMode.eNoWriteStoreStatMultipleSearchScript:
                case eScriptExecutionMode.eAppendOnCloseOnlyScript:
                    return eDBExecutionMode.eReadAndWrite;

                default:
                    // Every request loop calls this method, so an unlisted mode makes each remote
                    // call fail right away.
                    throw new Exception("Unexpected Exception: Unknown ScriptExecutionMode in KSMS");



            }
        }


        /// <summary>
        /// Asks the server for a record based on a record
        /// During the service call it will be handle the failure of an server, so it switches to an remaining server and reconnects.
        /// </summary>
        private string InternalGetRecordData(string sDatabaseName, ulong RecordID)
        {
            string sResult = null;

            Host pHost = null;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pOld = null;
            pProxy = null;
            Exception ex = null;
            Exception pLast = null;
            pHost = null;
            // Each call to GetDBExecutionMode throws for an unknown script mode, so an invalid
            // mode stops this loop before any host is contacted.
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());

                    // Even if we reset the proxy, it should still have the old setup (i.e. endpoint)
                    try
                    {
                        // The proxy comes from the host list rather than from pHost, unlike the
                        // public lookup methods.
                        pOld = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)m_pHosts.GetProxy();
                        // On a CommunicationException the host is reset and the call is retried
                        // once. A FaultException is not retried here and falls through to the
                        // outer handler.
                        sResult = pOld.GetLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);
                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        /// Reset proxy,won't change connection parameters (hostnames, port)
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)m_pHosts.GetProxy();

                        sResult = pProxy.GetLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);

                    }


                    return sResult;

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    // TryFailed records the failed host so that the next pass can use a different
                    // server.
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }

            }

            // If CanTry refuses before any attempt, this throws a null value.
            throw pLast;


        }

        /// <summary>
        /// Close all open connections.
        /// </summary>
        private void CloseConnections()
        {
            if (m_pHosts != null)
            {
                IDisposable pIDisposable = m_pHosts as IDisposable;
                if (pIDisposable != null)
                {
                    pIDisposable.Dispose();
                }
            }
        }



        /// <summary>
        /// Close all open connections.
        /// </summary>
        private void DisposeManaged()
        {
            this.CloseConnections();
        }
        /// <summary>
        ///         Get the record data from the database given its record ID
        /// sContext      database name and database revision number
        /// nKey          record ID for which to query
        /// return		(ret_val) record data for record
        /// </summary>
        public override string Fetch(string sContext, ulong nKey)
        {
            string sDatabaseName = null;
            // The context string holds the database name and the revision, and only the name is
            // used. The lookup runs against the revision this instance last stored.
            sDatabaseName = Host.GetDatabasenameFromContext(sContext);
            string text = InternalGetRecordData(sDatabaseName, nKey);
            return text;
        }



        /// <summary>
        /// Get bulk record data from the database given a list of record IDs.
        /// sContext      database name and database revision number
        /// vnKeys		list of record IDs for which to query
        /// return		list of record data for the corresponding record IDs
        /// </summary>
        public override List<string> FetchBulk(string sContext, List<ulong> lnKeys)
        {
            string sDatabaseName = null;
            sDatabaseName = Host.GetDatabasenameFromContext(sContext);
            // The bulk lookup sends a single request for all keys and does not read from the
            // record cache.
            List<string> vsLines = GetRecordDataBulk(sDatabaseName, lnKeys);

            return vsLines;
        }



        /// <summary>
        /// Sends the search request to an available KSMS server and returns the search results. It will try different servers based. If all servers are unavailable
        /// sending a search request, it throws an exception.
        /// sDatabaseName Name of the database to search
        /// pKSMSQUery    Query to run against the database
        /// returns          an object containing search results (record IDs, match cert, etc.)
        /// </summary>
        public Galtarix.KSMS.ClientInterface.SearchResult SearchForRecord(string sDatabaseName, Galtarix.KSMS.SearchQuery pKSMSQUery)
        {
            Galtarix.KSMS.ClientInterface.SearchResult pResult;
            Host pHost;

            pResult = null;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;
            Exception pLast = null;
            List<ulong> vnPrefetchkeys;
            Exception ex = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    // The piggyback count is written into the caller's query object itself, so the
                    // same query keeps this value after the call.
                    pKSMSQUery.NumberOfPiggybackRecords = m_nPiggyBackRecords;

                    // stop and discard any running prefetchthread
                    m_oCache.StopPrefetch();


                    pResult = null;
                    pProxy = null;
                    try
                    {
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        pResult = pProxy.Search(sDatabaseName, pKSMSQUery);
                    }
                    catch (System.ServiceModel.FaultException ex2) // Typically thrown if the database does not exist.
                    {
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {   //Communication error - try to reconnect to server
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        pResult = pProxy.Search(sDatabaseName, pKSMSQUery);
                    }

                    // When the server reports a new revision, the cached database properties and
                    // every cached record for this context are dropped. Afterwards,
                    // CacheDatabaseProperties reloads the properties, and record lookups send the
                    // new revision number.
                    if (m_nDatabaseRevisionNumber != pResult.RevisionNumber)
                    {
                        m_nDatabaseRevisionNumber = pResult.RevisionNumber;
                        m_pCachedDatabaseProperties = null;
                        m_oCache.Clear(pHost.GetContext(sDatabaseName)); // database revision changed: all cache entries are invalid
                    }

                    // store piggybackrecords to cache
                    for (int i = pResult.PiggybackRecords.Count - 1; i >= 0; --i)
                    {
                        m_oCache.Insert(pHost.GetContext(sDatabaseName), pResult.Results[i].RecordID, pResult.PiggybackRecords[i]);
                    }

                    // assign items to prefetch
                    vnPrefetchkeys = new List<ulong>();
                    // Results beyond the piggybacked ones are prefetched. For example, 10 results
                    // with 3 piggyback records queue the record IDs at indexes 3 to 9, which is 7
                    // keys.
                    if (pResult.Results.Count > pResult.PiggybackRecords.Count)
                    {
                        for (int i = pResult.PiggybackRecords.Count; i < pResult.Results.Count; ++i)
                        {
                            vnPrefetchkeys.Add(pResult.Results[i].RecordID);
                        }
                    }

                    // do prefetch in separate thread
                    m_oCache.StopPrefetchAndWait();
                    m_oCache.AssignPrefetchKeys(pHost.GetContext(sDatabaseName), vnPrefetchkeys);
                    m_oCache.StartPrefetch();

                    return pResult;

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }
            }
            // This is reached only when CanTry refuses another attempt, and it rethrows the most
            // recent failure. If no attempt was ever made, this value is null.
            throw pLast;

        }



        /// <summary>
        ///         Query the KSMS server to retrieve the record data for a given record ID.
        /// sDatabaseName     Name of the Database
        /// RecordID          ID of Record that should be returned
        /// returns           List of lines containing the contents of the record (starting at index 1 for the first diplay line / ULs will start at the smallest fieldindex,
        ///                   other fieldindexes will be 1000+ULIndex). Indexes 1 - 99 contain display lines (potentially with subfield delimiters),
        ///                   Indexes 100 - 999 should not be used, indexes 1000+ contain ULs.
        /// </summary>
        public List<string> GetSplitRecordData(string sDatabaseName, ulong RecordID)
        {
            Host pHost;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;
            Exception pLast;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    try
                    {
                        pProxy = pHost.GetProxy();
                        // The revision number passed here is whatever the last search stored, or 0
                        // if no search has run yet.
                        return pProxy.GetSplitLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        /// Reset proxy,won't change connection parameters (hostnames, port)
                        pHost.Reset();
                        pProxy = pHost.GetProxy();
                        List<string> sResult = pProxy.GetSplitLineToRecordID(sDatabaseName, RecordID, m_nDatabaseRevisionNumber);
                        return sResult;

                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }


        /// <summary>
        /// Sends the request to get the contents of a record given its record ID to an available KSMS server and returns the results. It will try different servers based. If all servers are unavailable
        /// it throws an exception.
        /// sDatabaseName   Name of the database
        /// RecordID        Record ID of the record to get the contents for
        /// returns         line containing the contents of the record according to schema.
        /// </summary>
        public string GetRecordData(string sDatabaseName, ulong RecordID)
        {
            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            string pJacket;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    try
                    {
                        pProxy = pHost.GetProxy();


                        // retrieve jacket data from cache
                        pJacket = m_oCache.Get(pHost.GetContext(sDatabaseName), RecordID);

                        return pJacket;


                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // The cached records for this context are discarded on any service
                        // failure, so no later read can return data that may be stale.
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));

                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));
                        /// Reset proxy,won't change connection parameters (hostnames, port)
                        pHost.Reset();
                        pProxy = pHost.GetProxy();
                        // retrieve jacket data from cache
                        pJacket = m_oCache.Get(pHost.GetContext(sDatabaseName), RecordID);
                        return pJacket;


                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }



        /// <summary>
        /// Sends the request to get the contents of a multiple records given the record ID list
        /// to an available KSMS server and returns the results. It will try different servers based. If all servers are unavailable
        /// it throws an exception.
        /// sDatabaseName   Name of the database
        /// RecordIDs       Record ID list of records to get the contents for
        /// returns         List of lines containing the contents of the record according to schema.
        /// </summary>
        public List<string> GetRecordDataBulk(string sDatabaseName, List<ulong> vnRecordIDs)
        {
            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    try
                    {
                        pProxy = pHost.GetProxy();
                        // The current revision number is sent with the lookup. It stays 0 until a
                        // search reports a revision from the server.
                        return pProxy.GetLinesToRecordIDs(sDatabaseName, vnRecordIDs,
                                                          m_nDatabaseRevisionNumber);

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // The record cache is cleared even though this bulk lookup never reads
                        // from it, so a failure here also throws away records cached by earlier
                        // searches.
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));

                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        m_oCache.Clear(pHost.GetContext(sDatabaseName));
                        /// Reset proxy,won't change connection parameters (hostnames, port)
                        pHost.Reset();
                        pProxy = pHost.GetProxy();
                        List<string> vsLines = pProxy.GetLinesToRecordIDs(sDatabaseName, vnRecordIDs, m_nDatabaseRevisionNumber);

                        return vsLines;

                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;


        }

        /// <summary>
        /// Gets the number of fields for the current database property. Must be called after GetDatabaseProperties()
        /// return   number of fields for the current database property
        /// </summary>
        public uint GetFieldCount()
        {
            // This requires CacheDatabaseProperties to have run first, because a null cache would
            // throw NullReferenceException. The count includes every column title, both normal and
            // US fields.
            uint nFieldTitles = (uint)m_pCachedDatabaseProperties.ColumnInformation.ColumnTitle.Count();
            return nFieldTitles;
        }


        /// <summary>
        /// Gets a list containing the name of each field of the current database property. Must be called after GetDatabaseProperties()
        /// </summary>
        public List<string> GetFieldNames()
        {

            // This returns the cached list itself, so any change a caller makes to it also changes
            // the cached properties.
            List<string> vsFieldNames = m_pCachedDatabaseProperties.ColumnInformation.ColumnTitle;
            return vsFieldNames;
        }


        /// <summary>
        /// Gets a list containing the type of each field of the current database property.
        /// Field type is true, if field is an US type, and false if normal field. Must be called after GetDatabaseProperties()
        /// </summary>
        public List<bool> GetFieldTypes()
        {
            // As with the field names, the cached list itself is returned. Each entry is true for
            // a US field and false for a normal field, matching ColumnTitle position by position.
            List<bool> vbFieldTypes = m_pCachedDatabaseProperties.ColumnInformation.ColumnMask;
            return vbFieldTypes;
        }



        /// <summary>
        /// Sends the request to get a list of databases provided by the server to an available KSMS server and returns the results. It will try different servers based. If all servers are unavailable
        /// sending a search request, it throws an exception.
        /// nHostIndex   Create proxy based on the host at the given index.
        /// return Names of the databases at the given port and hostname
        /// </summary>
        public List<string> GetDatabaseNames(int nHostIndex)
        {

            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    // The given index is passed to GetHost. How that index interacts with the
                    // failover that follows a failed attempt is decided by the host list.
                    pHost = m_pHosts.GetHost(GetDBExecutionMode(), nHostIndex);
                    pProxy = null;
                    try
                    {
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        return pProxy.GetAvailableDatabases();

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();

                        List<string> vsNames = pProxy.GetAvailableDatabases();
                        return vsNames;


                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }


        /// <summary>
        /// Get a list of database names provided by the KSMS server. 
        /// </summary>
        /// <returns>
        /// List of database names provided by the KSMS server.
        /// </returns>
        public List<string> GetDatabaseNames()
        {

            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    try
                    {
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        return pProxy.GetAvailableDatabases();

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        pHost.Reset();
                        pProxy = pHost.GetProxy();

                        List<string> vsNames = pProxy.GetAvailableDatabases();
                        return vsNames;


                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }
        /// <summary>
        /// Get the database checksum of the database with the given name.
        /// </summary>
        /// <param name="nHostIndex">
        /// Host at index nHostIndex of this proxies list of hosts (order can be checked using GetDatabaseHosts())
        /// </param>
        /// <param name="sDatabaseName">
        /// Name of the database we are searching
        /// </param>
        /// <returns>
        /// The database checksum of the given database as provided by the KSMS server.
        /// </returns>
        public string GetDatabaseChecksum(int nHostIndex, string sDatabaseName)
        {

            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            Exception ex = null;
            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode(), nHostIndex);
                    pProxy = null;
                    try
                    {
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        return pProxy.GetDatabaseHash(sDatabaseName);

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();

                        string vsNames = pProxy.GetDatabaseHash(sDatabaseName);
                        return vsNames;


                    }

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }

        /// <summary>
        /// Gets the sub-field-delimiter string of the current database property. Must be called after GetDatabaseProperties()
        /// </summary>
        /// <returns>
        /// The subfield delimiter, which is loaded by the KSMS Sever and contained in the database properties (provided by GetDatabaseProperte)
        /// </returns>
        public string GetSubfieldDelimiter()
        {
            string sDelimiter = null;
            sDelimiter = m_pCachedDatabaseProperties.SubfieldDelimiter;
            return sDelimiter;
        }


        /// <summary>
        /// Gets the field-delimiter string of the current database property. Must be called after GetDatabaseProperties()
        /// </summary>
        /// <returns>
        /// The field delimiter, which is loaded by the KSMS Sever and contained in the database properties (provided by GetDatabaseProperte)
        /// </returns>
        public string GetFieldDelimiter()
        {
            string sDelimiter = null;
            sDelimiter = m_pCachedDatabaseProperties.FieldDelimiter;
            return sDelimiter;
        }



        /// <summary>
        /// Gets the string of characters that should be ignored of the current database property. Must be called after GetDatabaseProperties()
        /// </summary>
        public string GetCharactersToIgnore()
        {
            string sCharactersToIgnore = null;
            sCharactersToIgnore = m_pCachedDatabaseProperties.IgnoreCharacters;
            return sCharactersToIgnore;
        }


        /// <summary>
        /// Sends the request to get nNumberOfLines lines of a given database to an available KSMS server and returns the results. It will try different servers based. 
        /// If all servers are unavailable sending a search request, it throws an exception.
        /// Note that this returns both jacket text and ULs.
        /// </summary>
        /// <param name="sDatabaseName">
        /// The name of the database
        /// </param>
        /// <param name="nNumberOfLines">
        /// The number of lines to return.
        /// </param>
        /// <returns>
        /// List of lines where a line is stored as a list of items (where items depend on the schema). Lines are in the order of the database.
        /// </returns>
        public List<List<string>> GetFirstLines(string sDatabaseName, int nNumberOfLines)
        {

            Host pHost;
            Exception pLast;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;

            pHost = null;
            pProxy = null;
            pLast = null;
            pHost = null;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    try
                    {

                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        return pProxy.GetFirstLines(sDatabaseName, nNumberOfLines);

                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        List<List<string>> vsPairs = pProxy.GetFirstLines(sDatabaseName, nNumberOfLines);
                        return vsPairs;

                    }

                }
                catch (Exception ex2)
                {
                    pLast = ex2;
                    m_pHosts.TryFailed(pHost, pLast);

                }


            }
            throw pLast;
        }

        /// <summary>
        /// Gets a substitution pair with the given index of the current database property. Must be called after GetDatabaseProperties()
        /// </summary>
        /// <param name="nSubstitutionPairIndex">
        /// Index of the Substitution pair to get.
        /// </param>
        /// <param name="sSearchText">
        /// Text to be searched in a database for preprocessing. Is returned by reference.
        /// </param>
        /// <param name="sReplaceText">
        /// Text with which each Search Text is replaced prior to searching (or while building the database for that matter). Is returned by reference.
        /// </param>
        public void GetSubstitutionPair(int nSubstitutionPairIndex, ref string sSearchText, ref string sReplaceText)
        {
            // The index is not checked here. Values outside 0 to GetSubstitutionPairCount() - 1
            // cause the list indexer to throw.
            sSearchText = m_pCachedDatabaseProperties.SubstitutionPairs[nSubstitutionPairIndex].SearchText;
            sReplaceText = m_pCachedDatabaseProperties.SubstitutionPairs[nSubstitutionPairIndex].ReplaceText;
            return;
        }


        /// <summary>
        /// Get the number of substitution pairs of the currently cached database properties.
        /// return the number of substitution pairs
        /// </summary>
        public uint GetSubstitutionPairCount()
        {
            uint nSubstitutionPairCount = (uint)(m_pCachedDatabaseProperties.SubstitutionPairs.Count);

            return nSubstitutionPairCount;
        }



        /// <summary>
        /// Gets the flag determining if the current database is to be searched searched case-insensitively,  if the current database has been selected. 
        /// Must be called after GetDatabaseProperties().</summary>
        /// <returns>
        /// Boolean flag, true for case-insensitive, false for case-sensitive
        /// </returns>
        public bool GetIgnoreCase()
        {
            bool bIgnoreCase = m_pCachedDatabaseProperties.IgnoreCase;
            return bIgnoreCase;
        }


        /// <summary>
        /// Get a set of statistical cache parameters
        /// </summary>
        /// <returns>
        /// string      "(cache_size, cache_hits, cache_misses)"
        /// </returns>
        public string GetCacheStats()
        {
            string sStats = m_oCache.GetCacheStats();
            return sStats;
        }




        /// <summary>
        /// Check if the script has been modified since last call to this function and need to be stored back to the configuration parameter. 
        /// UpdateFallBackCache is only used for the Scripting COM connector.
        /// </summary>
        public bool UpdateFallBackCache()
        {
            bool bFallBackNeedsUpdate = m_bFallBeakCacheNeedsUpdate;           
            return bFallBackNeedsUpdate;
        }

        /// <summary>
        /// Get the server port number of a KSMS server.
        /// nIndex      The index of the host of which we want to get the port of
        /// </summary>
        /// <returns>
        /// The server port number of the KSMS server of a given index (order of list is written back to the configuration as when SetKSMSServerList is called)
        /// </returns>
        public int GetDBPort(int nIndex)
        {
            int nPort = m_pHosts.GetHost(nIndex).GetPort();
            return nPort;
        }


        /// <summary>
        /// Get the server port number of the KSMS Server.
        /// </summary>
        /// <returns>
        /// Portnumber of the currently selected host. If there is no host, 0 is returned.
        /// (Equal to calling GetDBPort(0))
        /// </returns>
        public int GetDBPort()
        {
            int tmp;
            // With no configured host this returns 0 instead of throwing, unlike GetDBPort(int).
            if (m_pHosts.GetHostCount() == 0)
            {
                tmp = 0;
            }
            else
            {
                tmp = (int)m_pHosts.GetHost(0).GetPort();
            }
            return tmp;

        }

        /// <summary>
        /// Set the port number of the KSMS database server, that is the port at which the KSMS service listens for incomming requests.
        /// </summary>
        /// <remarks>
        /// If the host called not exist, it is created, otherwise the port of the selected host is set.
        /// This function will also reconnect to the resulting servers.
        /// </remarks>
        /// <param name="nIndex">
        /// Index of the host to be changed. If nIndex=-1, for legacy reasons the port is set for the default server (first server in this instance).
        /// If there is no such server, a new host is created, the port is set an a connection to it is established
        /// </param>
        /// <param name="nPort">
        /// Port number to be used by KSMS to connect to the server (port is written back to configuration).
        /// </param>
        public void SetDBPort(int nIndex, int nPort) 
        {
            // An index of -1 refers to the first host and creates it if the list is empty. Any
            // other index must point to an existing host.
            if (nIndex == -1)
            {
                if (m_pHosts.GetHostCount() == 0)
                {
                    // The new host has an empty hostname and instance name, and its mode is eNone,
                    // so SetHostname has to be called before it can be reached.
                    m_pHosts.AddHost(string.Empty, nPort, eDBExecutionMode.eNone, string.Empty);
                }
                else
                {
                    m_pHosts.GetHost(0).SetPortW(nPort);
                }
            }
            else
            {
                m_pHosts.GetHost(nIndex).SetPortW(nPort);
            }
            // The whole record cache is cleared, and all connections are reset, because the cached
            // records and open proxies belong to the old endpoint.
            m_oCache.Clear();
            this.ResetHosts();
        }
        /// <summary>
        /// Set the port number of the KSMS database server, that is the port at which the KSMS service listens for incomming requests.
        /// </summary>
        /// <remarks>
        /// The port is set for the default server (first server in this instance).
        /// If there is no such server, a new host is created, the port is set.
        /// </remarks>
        /// <param name="nPort">
        /// Optional integer setting the TCP/IP port to be used for the current connection.
        /// </param>
        public void SetDBPort(int nPort)
        {
            // Unlike SetDBPort(int, int), this overload neither clears the cache nor resets the
            // hosts, so open proxies keep using the previous port until they are reset.
            if (m_pHosts.GetHostCount() == 0)
            {
                m_pHosts.AddHost(string.Empty, nPort, eDBExecutionMode.eNone, string.Empty);
            }
            else
            {
                m_pHosts.GetHost(0).SetPortW(nPort);
            }
        }

        public void ResetHosts()
        {
            m_pHosts.ResetAll();

        }

        /// <summary>
        /// Get the name provided for the database server.
        /// </summary>
        /// <remarks>
        /// Hostname as written into the script, note that this may be the address or an alias
        /// </remarks>
        /// <param name="nIndex">
        /// Index of the host. -1 to query the default host (first host)
        /// </param>
        /// <returns>
        /// Server name as written to the configuration.
        /// </returns>
        public string GetHostname(int nIndex)
        {
            string sResult = null;
            sResult = m_pHosts.GetHost(nIndex).GetHostname();
            return sResult;
        }

        /// <summary>
        /// Set the name for the datbase server.
        /// </summary>
        /// <param name="nIndex">
        /// Index of the host to be changed. -1 to query or create the first host, if neccessary.
        /// </param>
        /// <param name="sHostname">
        /// String containing the host of the database
        /// </param>
        public void SetHostname(int nIndex, string sHostname) 
        {
            // Like SetDBPort, an index of -1 targets or creates the first host. A host created
            // here starts with port 0, and neither the cache nor the connections are reset.
            if (nIndex == -1)
            {
                if (m_pHosts.GetHostCount() == 0)
                {
                    // The port is left at 0, so a later SetDBPort call is needed to make the new
                    // host reachable.
                    m_pHosts.AddHost(sHostname, 0, eDBExecutionMode.eNone, string.Empty);
                   
                }
                else
                {                   
                    m_pHosts.GetHost(0).SetHostname(sHostname);
                }

            }
            else
            {
                m_pHosts.GetHost(nIndex).SetHostname(sHostname);
            }
        }

        /// <summary>
        /// Get the number of database hosts configured by this instance of the class.
        /// </summary>
        /// <returns>
        /// Number of currently configured hosts
        /// </returns>
        public int GetHostCount()
        {
            int nCount = 0;
            nCount = m_pHosts.GetHostCount();
            return nCount;
        }

        /// <summary>
        /// Add a new host to the existing database host list.
        /// </summary>
        /// <remarks>
        /// No attempt is made to check, wether an equal host already exists, so this can also be used to
        /// swap two existing servers. Also, it's by no means checked if the host and port exist
        /// </remarks>
        /// <param name="sHostname">
        /// Ip-Address or alias of the host to add.
        /// </param>
        /// <param name="nPort">
        /// Port to connect to.
        /// </param>
        /// <param name="eMode">
        /// Mode of Operation (eNone, eReadOnly, eReadAndWrite)
        /// </param>
        /// <param name="sInstance">
        /// Name of the instance. May be empty to simply use the default instance.
        /// </param>
        /// <returns>
        /// Index of the new host
        /// </returns>
        public int AddHost(string sHostname, int nPort, eDBExecutionMode eMode, string sInstance)
        {
            // The index returned is the new host's index, because AddHost appends to the end. For
            // example, adding to a list of 2 hosts returns 2.
            m_pHosts.AddHost(sHostname, nPort, eMode, sInstance);
            // Clearing the cache and resetting the hosts makes the next request pick its host from
            // the updated list.
            m_oCache.Clear();
            this.ResetHosts();
            int nIndex = m_pHosts.GetHostCount() - 1;
            return nIndex;
        }

        /// <summary>
        /// Remove a host from the existing database host list.
        /// </summary>
        /// <param name="nIndex">
        /// Index of the host to be removed.
        /// </param>
        public void RemoveHost(int nIndex) 
        {
            // Unlike AddHost, removing a host neither clears the record cache nor resets
            // connections.
            m_pHosts.RemoveHost(nIndex);
        }

        /// <summary>
        /// Change the position of a given host in the list of hosts. Can be used to implement sorting.
        /// </summary>
        /// <param name="nHostIndex">
        /// Old index of the host.
        /// </param>
        /// <param name="nNewIndex">
        /// New index inside this object
        /// </param>
        public void MoveHost(int nHostIndex, int nNewIndex)
        {
            m_pHosts.MoveHost(nHostIndex, nNewIndex);
            return;

        }

        /// <summary>
        /// Checks if the KSMS client is able to find a given database on the database hosts.
        /// </summary>
        /// <remarks>
        /// Checks if at least one given host gets an EndpontNot available Exception when trying to connect
        /// </remarks>
        /// <param name="sDBName">
        /// Name of Database.
        /// </param>
        /// <returns>
        /// An integer value encoding connection success:
        /// 
        /// 0 - connection OK, database can be loaded (or correct lines read)
        /// 
        /// 1 - Endpoint Not Available
        /// 
        /// 2 - Connection OK, but database not loaded
        /// 
        /// 4 - HostName could not be resolved.
        /// 
        /// 8 - Not Searchable Database Exception thrown by Probe - should not be possible to happen in current operation conditions
        /// </returns>
        public eProbeResult ProbeForDatabase(string sDBName)
        {
            Exception pLastException = null;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;
            Host pHost = null;
            pProxy = null;

            List<string> vsDatabaseNames = null;
            // All hosts are reset first so that the probe opens fresh connections instead of
            // reusing proxies left over from earlier calls.
            ResetHosts();
            // CanTry receives the last exception by reference and decides whether another host
            // remains to try; each failed attempt is reported to TryFailed so the next GetHost can
            // pick a different server.
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLastException))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    bool bPing = false;
                    try
                    {
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        bPing = pProxy.Ping();
                    }
                    catch (System.ServiceModel.FaultException ex2)
                    {
                        // This will typically happen when the database is missing, so we need to pass the FaultException
                        // to make this clear to the calling code.
                        throw;
                    }
                    catch (System.ServiceModel.CommunicationException ex2)
                    {
                       
                        pHost.Reset();
                        pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                        bPing = pProxy.Ping();

                    }
                  

                    // When the ping returns false, or no database name is given, nothing is
                    // returned here and the loop asks CanTry again without calling TryFailed for
                    // this host.
                    if (bPing != false && !string.IsNullOrEmpty(sDBName))
                    {
                        // Ping OK -> check if  the database can be found

                        // GetDatabaseNames can throw as well. But this can be ignored, as we can safely assume the database to be non-existent if this fails.
                        vsDatabaseNames = null;
                        // Any failure while listing databases, including a FaultException rethrown
                        // by the inner handler, is swallowed here and treated as an empty list, so
                        // the probe reports eDatabaseNotLoaded instead of an error.
                        try
                        {
                            try
                            {
                                pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                                vsDatabaseNames = pProxy.GetAvailableDatabases();
                            }
                            catch (System.ServiceModel.FaultException ex2)
                            {
                                // This will typically happen when the database is missing, so we need to pass the FaultException
                                // to make this clear to the calling code.
                                throw;
                            }
                            catch (System.ServiceModel.CommunicationException ex2)
                            {
                                pHost.Reset();
                                pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
                                vsDatabaseNames = pProxy.GetAvailableDatabases();
                            }

                        }
                        catch (Exception ex)
                        {
                            // No database List, Will handle 'Not Found' below ()
                            vsDatabaseNames = new List<string>();
                        }

                        bool bFound = false;
                        int i;
                        // The comparison is ordinal and case-sensitive, so "DB" and "db" count as
                        // different databases.
                        for (i = 0; i < vsDatabaseNames.Count; i++)
                        {
                            if (vsDatabaseNames[i] == sDBName)
                            {
                                bFound = true;
                                break;
                            }                            
                        }
                        if (bFound == true)
                        {
                            return eProbeResult.eSuccess;
                        }
                        else
                        {
                            // Endpoint available, we can talk to server, communications works, just database is not there
                            return eProbeResult.eDatabaseNotLoaded;
                        }
                    }

                }
                catch (Exception ex)
                {
                    pLastException = ex;
                    m_pHosts.TryFailed(pHost, pLastException);
                  
                }

            }



            if (pLastException != null)
            {
                // Only an exception of exactly type Exception is read for the KSMS_eExceptionType
                // tag; subclasses such as FaultException or CommunicationException fall through to
                // the socket check in the else branch.
                if (pLastException.GetType() == typeof(Exception))
                {
                    // Custom Exception
                    
                        
                    if (pLastException.Data.Contains("KSMS_eExceptionType"))
                    {
                        switch((eKSMSExceptionType)pLastException.Data["KSMS_eExceptionType"])
                        {
                            // This exception type maps to eProbeNotSearchable; every other tagged
                            // type is rethrown to the caller.
                            case eKSMSExceptionType.eErrGetPageFailed:  // Not Searchable Database Exception thrown by Probe - should not be possible to happen in current operation conditions
                                return eProbeResult.eProbeNotSearchable;

                            default:
                                // Re-Throw the exception
                                throw pLastException;
                        } // end case exceptiontype list
                    }
                    else
                    {
                        // Exception type unknown - should not happen.
                        throw pLastException;
                    }
                }
                else
                {

                    // A failed attempt whose inner exception is not a SocketException is rethrown
                    // to the caller.
                    if (pLastException.InnerException != null && pLastException.InnerException.GetType() == typeof(SocketException))
                    {
                        // GetHostByName could either fail because the host is invalid or 
                        // because the DNS server is not taking care about that

                        SocketException Ex = (SocketException)pLastException.InnerException;
                        switch (Ex.SocketErrorCode)
                        {
                            // An unresolvable name maps to eProbeHostNameCouldNotBeResolved, and
                            // every other socket error maps to eEndpointNotAvaible.
                            case SocketError.HostNotFound:
                                return eProbeResult.eProbeHostNameCouldNotBeResolved;

                           

                            default:
                                return eProbeResult.eEndpointNotAvaible;
                        }
                    }
                    else
                    {
                        throw pLastException;
                    }
                } // end else if (pLastException.GetType() == typeof(Exception))
            } // end if (pLastException != null)
            else
            {
                // This branch is reached when the loop ended without any recorded exception, and
                // it throws that null value, which the runtime turns into a
                // NullReferenceException.
                throw pLastException;
            }
        }

        /// <summary>
        /// Store Proterties of the given database in the cache
        /// If the cached database is valid for this database and revision number, leave database as is, otherwise clear the cache and load it fresh from the KSMS instance
        /// </summary>
        public void CacheDatabaseProperties(string sDatabaseName)
        {
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy;
            Host pHost;
            Exception pLast;

            Exception ex = null;
            pHost = null;
            pProxy = null;

            pLast = null;
            pHost = null;
            string sDBHash;
            while (m_pHosts.CanTry(GetDBExecutionMode(), ref pLast))
            {
                try
                {
                    pHost = m_pHosts.GetHost(GetDBExecutionMode());
                    pProxy = null;
                    // On the first call the properties are always loaded. Later calls reload them
                    // when the database name changes, when no search has yet set a revision (0),
                    // or when the revision has gone past the cached one and the database hash
                    // differs.
                    if (m_pCachedDatabaseProperties == null)
                    {
                        /// get the database properties
                        /// Note: If revision number is not 0, this should actually never been loaded, except mRRS/cRRS are used incorrcectly (e.g., the pattern writers)
                        try
                        {
                            pProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                        }
                        catch (System.ServiceModel.FaultException ex2)
                        {
                            // This will typically happen when the database is missing, so we need to pass the FaultException
                            // to make this clear to the calling code.
                            throw;
                        }
                        catch (System.ServiceModel.CommunicationException ex2)
                        {
                            pHost.Reset();
                            pProxy = pHost.GetProxy();
                            m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                        }

                    }
                    else
                    {
                        /// get the database properties
                        /// Check if the database properties are up to date
                        /// if the database name is different, or if the database revision number is0, that mean that 
                        /// No update was ever sent, and we always try to load it (problem in client app!). First case would be the same
                        ///   as a general communication error instead.
                        if (sDatabaseName != m_pCachedDatabaseProperties.DatabaseName)
                        {
                            // This check is always true inside this branch, because the enclosing
                            // else runs only when the cached properties are not null.
                            if ((m_pCachedDatabaseProperties != null))
                            {
                                IDisposable pIDisposable = m_pCachedDatabaseProperties as IDisposable;
                                if (pIDisposable != null)
                                {
                                    pIDisposable.Dispose();
                                }
                                m_pCachedDatabaseProperties = null;
                            }

                            try
                            {
                                pProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                            }
                            catch (System.ServiceModel.FaultException ex2)
                            {
                                // This will typically happen when the database is missing, so we need to pass the FaultException
                                // to make this clear to the calling code.
                                throw;
                            }
                            catch (System.ServiceModel.CommunicationException ex2)
                            {
                                pHost.Reset();
                                pProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                            }

                            // The record cache for this database is cleared after the switch, and
                            // the connections are reset. Both steps happen after the new
                            // properties have loaded, so a failed load leaves the cache and hosts
                            // untouched.
                            m_oCache.Clear(pHost.GetContext(sDatabaseName));
                            // Reset hosts - So if we load a script with preloaded connection to first host,
                            // but switch to another database that is most likely located at a different host...
                            // would introduce a lot of unnecessary connections to the wrong host and spend a lot of time while loading the script
                            m_pHosts.ResetAll();
                        }
                        else if (m_nDatabaseRevisionNumber == 0)
                        {
                            if ((m_pCachedDatabaseProperties != null))
                            {
                                IDisposable pIDisposable = m_pCachedDatabaseProperties as IDisposable;
                                if (pIDisposable != null)
                                {
                                    pIDisposable.Dispose();
                                }
                                m_pCachedDatabaseProperties = null;
                            }

                            try
                            {
                                pProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                            }
                            catch (System.ServiceModel.FaultException ex2)
                            {
                                // This will typically happen when the database is missing, so we need to pass the FaultException
                                // to make this clear to the calling code.
                                throw;
                            }
                            catch (System.ServiceModel.CommunicationException ex2)
                            {
                                pHost.Reset();
                                pProxy = pHost.GetProxy();
                                m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                            }
                        }
                        else if (m_nDatabaseRevisionNumber > m_pCachedDatabaseProperties.RevisionNumber)
                        {
                            // This reload is the only place in the method where the cached
                            // properties can be replaced even though the database name has stayed
                            // the same and the revision is nonzero.
                            pProxy = pHost.GetProxy();
                            sDBHash = pProxy.GetDatabaseHash(sDatabaseName);
                            // Properties are reloaded only when the hash has changed. The record
                            // cache is cleared in either case, because the revision has moved on.
                            if (sDBHash != m_pCachedDatabaseProperties.DatabaseHash)
                            {
                                if ((m_pCachedDatabaseProperties != null))
                                {
                                    IDisposable pIDisposable = m_pCachedDatabaseProperties as IDisposable;
                                    if (pIDisposable != null)
                                    {
                                        pIDisposable.Dispose();
                                    }
                                    m_pCachedDatabaseProperties = null;
                                }

                                try
                                {
                                    pProxy = pHost.GetProxy();
                                    m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                                }
                                catch (System.ServiceModel.FaultException ex2)
                                {
                                    // This will typically happen when the database is missing, so we need to pass the FaultException
                                    // to make this clear to the calling code.
                                    throw;
                                }
                                catch (System.ServiceModel.CommunicationException ex2)
                                {
                                    pHost.Reset();
                                    pProxy = pHost.GetProxy();
                                    m_pCachedDatabaseProperties = pProxy.GetDatabaseProperties(sDatabaseName);
                                }

                            }
                            m_oCache.Clear(pHost.GetContext(sDatabaseName));

                        }
                    }

                    // done!
                    return;

                }
                catch (Exception ex2)
                {
                    ex = ex2;
                    m_pHosts.TryFailed(pHost, ex);

                    pLast = ex;
                }


            }
            throw pLast;
        }



        /// <summary>
        /// Logs a string at the KSMS Service side using the apache log4net trace utility.
        /// </summary>
        /// <param name="sLogContent">Content of the message when logged</param>
        public void LogToServer(string sLogContent)
        {
            Host pHost = null;
            Galtarix.KSMS.ClientInterface.KSMSQueryProxy pProxy = null;

            /// Here we use the last used host, assuming that the error happened when the last host was used.
            pHost = m_pHosts.GetHost(this.GetDBExecutionMode());
            /// no try catch statement as adding a log message should not be critical, if we can't log we don't want to try again.
            pProxy = (Galtarix.KSMS.ClientInterface.KSMSQueryProxy)pHost.GetProxy();
            pProxy.LogMessage(sLogContent);
            // The proxy is closed after a successful log call, so the next request on this host
            // opens a new one.
            pHost.CloseProxy();

        }



        /// <summary>
        /// Configures the search mode of the component.
        /// If the scenario is set to run write operations, then changes are written to the scriptfile
        /// according to the selection of the user. Otherwise, upon normal operations, KSMS will adapt its
        /// database connections to the server to handle this request.
        /// </summary>
        /// <param name="eMode">eScriptExecutionMode - Currently known as modes are:
        /// eNoWrite, eReadOnlyScript, eReadWriteScript, eNoWriteUpdateStatScript, eNoWriteStoreStatScript
        /// </param>
        public void SetScriptExecutionMode(eScriptExecutionMode eMode) 
        {
            m_eScriptExecutionMode = eMode;
            return;
        }

        /// <summary>
        /// Gets the search mode of the component.
        /// </summary>
        /// <returns>current scripted execution mode</returns>
        public eScriptExecutionMode GetScriptExecutionMode() 
        {
            eScriptExecutionMode eMode = m_eScriptExecutionMode;
            return eMode;
        }

        /// <summary>
        /// Get the database exeuction mode of the host at a specific index
        /// (This is not the Script Execution Mode which does not faciliate the new database host technology).
        /// </summary>
        /// <returns>
        /// Execution mode of the database host at the given index.
        /// </returns>
        /// <param name="nIndex">
        /// integer containing the index of the host of which we want to get the execution mode
        /// </param>
        public eDBExecutionMode GetDBMode(int nIndex) 
        {
            eDBExecutionMode eMode = m_pHosts.GetHost(nIndex).GetDBExecutionMode();
            return eMode;           

        }

        /// <summary>
        /// Set the Database execution mode of the host at a specific index
        /// (This is not the Script Execution Mode which does not faciliate the new database host technology).
        /// </summary>
        /// <param name="nIndex">
        /// Index of the host to manipulate (order of list is written back to the configuration as when SetKSMSServerList is called)
        /// </param>
        /// <param name="eMode">
        /// Database execution mode of the given host (also the order of the list)
        /// </param>
        public void SetDBMode(int nIndex, eDBExecutionMode eMode) 
        {
            m_pHosts.GetHost(nIndex).SetDBExecutionMode(eMode);
            return;
        }

        /// <summary>
        /// Get the instance name of the KSMS server instance to be connected to. If this is empty (default instance), just use the first one set.
        /// </summary>
        /// <returns>
        /// string containing the name of the instance (just the "myserver" part of "net.tcp://localhost:8080/myserver"
        /// </returns>
        public string GetInstanceName(int nIndex)
        {
            string sInstanceName = null;
            sInstanceName = m_pHosts.GetHost(nIndex).GetInstanceName();
            return sInstanceName;
        }

        /// <summary>
        /// Set the instance name to connect to in the KSMS server. Leave empty to connect to default instance (usually "KSMS").
        /// This should also be set to enable GetInstanceName() to return the correct value after it has been used by a script
        /// </summary>
        /// <param name="sInstanceName">
        /// Name of the KSMS instance (just the "myserver" part of "net.tcp://localhost:8080/myserver")
        /// Empty String for default "/KSMS"
        /// </param>
        public void SetInstanceName(int nIndex, string sInstanceName)
        {
            m_pHosts.GetHost(nIndex).SetInstanceName(sInstanceName);
            return;
        }

        protected virtual void Dispose(bool bDisposing)
        {
            if (bDisposing)
            {
                try
                {
                    // The finally block makes sure the record cache is disposed even if closing
                    // the host connections throws.
                    this.DisposeManaged();
                }
                finally
                {
                    ((IDisposable)this.m_oCache).Dispose();
                }
            }
            else
            {
                // When called from a finalizer, only the connections are closed and the cache is
                // left alone.
                this.CloseConnections();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            // After an explicit dispose, finalization is suppressed so that cleanup does not run a
            // second time.
            GC.SuppressFinalize(this);
        }

    }




    public class NoHostsAvailableException : Exception
    {
        public NoHostsAvailableException()
            : base()
        {
        }
    }
}
