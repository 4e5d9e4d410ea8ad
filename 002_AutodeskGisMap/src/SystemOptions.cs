/*
 * Exposes the map application's option settings as typed properties, each of which forwards to the
 * MapApplication session given at construction under a fixed option name. Boolean settings are
 * stored as integers: getters treat any nonzero value as true, and setters write 1 or 0. The
 * properties whose names end in Visible are read-only and ask the session whether an option node
 * is enabled, rather than reading a value. Nothing is cached, so every get and set is a fresh
 * session call, and the session reference is the only state this class holds.
 */
using System;

namespace Autodesk.Gis.Map
{
    public sealed class SystemOptions : IDisposable
    {
        /// <summary>
        /// Every property and method reads or writes through this session; it is never checked for
        /// null here.
        /// </summary>
        private MapApplication m_pSession;
        /// <summary>
        /// Only code inside the assembly can create an instance, and it must supply the session
        /// that all options are forwarded to.
        /// </summary>
        internal SystemOptions(MapApplication pSsn)
        {
            m_pSession = pSsn;
        }
        /// <summary>
        /// An instance built through this constructor keeps m_pSession null, so any property access
        /// on it would throw NullReferenceException.
        /// </summary>
        private SystemOptions() { }
        /// <summary>
        /// The stored value is an int, so a stored 2 reads back as true, and setting false writes
        /// 0.
        /// </summary>
        public bool CheckDrawings
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Drawings");
                // Keeps this wrapper reachable until the session call has returned; the same
                // pattern follows every session call below.
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Drawings", value ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Reads the option value stored under QueryLibrary, whereas QueryLibraryVisible asks about
        /// the enabled state of the node with the same name; the two are separate queries and can
        /// differ.
        /// </summary>
        public bool CheckQueryLibrary
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("QueryLibrary");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("QueryLibrary", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The option name contains a space, and names must match the session's option names
        /// exactly, including spaces and case as the session compares them.
        /// </summary>
        public bool CheckFeatureSources
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Feature Sources");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Feature Sources", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Reads and writes the option named CheckFeatureSources, which is a different name from
        /// the Feature Sources key that CheckFeatureSources uses, so these two properties don't
        /// affect each other.
        /// </summary>
        public bool CheckClasses
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("CheckFeatureSources");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("CheckFeatureSources", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool CheckDatabases
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Databases");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Databases", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool CheckTables
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Tables");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Tables", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool CheckQueries
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Queries");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Queries", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool CheckTopologies
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Topologies");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Topologies", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Stored under the name Link Templates, which differs from the property name, so renaming
        /// this property leaves the stored setting untouched, while editing the string changes
        /// which option is used.
        /// </summary>
        public bool CheckLTs
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("Link Templates");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("Link Templates", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The setter always writes exactly 1 or 0, even if the session would accept other
        /// integers.
        /// </summary>
        public bool ShowWSpaceOnStartup
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("ShowWSpaceOnStartup");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("ShowWSpaceOnStartup", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The option name is ShowOPMOnStartup, not the property name, so a search for the property
        /// name won't find the stored key.
        /// </summary>
        public bool ShowObjectPropertyManagerOnStartup
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("ShowOPMOnStartup");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("ShowOPMOnStartup", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool WSpaceDockingView
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("WSpaceDockingView");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("WSpaceDockingView", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool DisplayTabsInSingleView
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("DisplayTabsInSingleView");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("DisplayTabsInSingleView", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool OpenDataViewReadOnly
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("OpenDataViewReadOnly");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("OpenDataViewReadOnly", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool SaveDataViewFmtChanges
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("SaveDataViewFmtChanges");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("SaveDataViewFmtChanges", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool KeepDataViewOnTop
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("KeepDataViewOnTop");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("KeepDataViewOnTop", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Read-only: it reports whether the Drawings node is enabled in the session, and there is
        /// no setter, so that state can't be changed through this class.
        /// </summary>
        public bool DrawingsVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Drawings");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool QueryLibraryVisible
        {
            get
            {
                bool returnValue =
             m_pSession.IsOptionNodeEnabled("QueryLibrary");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool FeatureSourcesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Feature Sources");
                GC.KeepAlive(this);
                return returnValue;
            }

        }
        /// <summary>
        /// Queries the node named FeatureSourcesVisible, not the Feature Sources node that
        /// FeatureSourcesVisible checks, so the two properties can report different values.
        /// </summary>
        public bool ClassesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("FeatureSourcesVisible");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool DatabasesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Databases");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool TablesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Tables");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool QueriesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Queries");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool TopologiesVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Topologies");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        public bool LTsVisible
        {
            get
            {
                bool returnValue =
               m_pSession.IsOptionNodeEnabled("Link Templates");
                GC.KeepAlive(this);
                return returnValue;
            }

        }

        /// <summary>
        /// Like the other flag properties, any nonzero stored value reads as true.
        /// </summary>
        public bool ForceUserLogin
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("ForceUserLogin");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("ForceUserLogin", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        public bool EnableObjectLocking
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("EnableObjectLocking");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("EnableObjectLocking", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// A plain integer passed straight through with no range check here, so zero or negative
        /// values reach the session unchanged.
        /// </summary>
        public int NumberofOpenDwgs
        {
            get
            {
                int returnValue =
             m_pSession.GetIntOptionValue("NumberofOpenDwgs");
                GC.KeepAlive(this);
                return returnValue;
            }

            set
            {
                m_pSession.SetIntOptionValue("NumberofOpenDwgs", value);
                GC.KeepAlive(this);
            }

        }
        /// <summary>
        /// The string goes to the session as it is; null, empty or nonexistent paths are not
        /// checked in this class.
        /// </summary>
        public string QueryFileDirectory
        {
            get
            {
                string returnValue =
               m_pSession.GetStringOptionValue("QueryFileDirectory");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("QueryFileDirectory", value);
                GC.KeepAlive(this);
            }

        }

        /// <summary>
        /// Uses the session's double-valued option accessors, so no integer conversion happens on
        /// either read or write.
        /// </summary>
        public double DoublePrec
        {
            get
            {
                double returnValue =
               m_pSession.GetDoubleOptionValue("DoublePrec");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetDoubleOptionValue("DoublePrec", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Stored under DbfDatabases; the driver name is passed through as an opaque string without
        /// validation.
        /// </summary>
        public string DriverForDbaseDbf
        {
            get
            {
                string returnValue =
                m_pSession.GetStringOptionValue("DbfDatabases");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("DbfDatabases", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Stored under XlsDatabases, the same passthrough pattern as the dBase driver setting.
        /// </summary>
        public string DriverForExcelXls
        {
            get
            {
                string returnValue =
               m_pSession.GetStringOptionValue("XlsDatabases");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("XlsDatabases", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Stored under DbDatabases, which is close to but distinct from the DbfDatabases key used
        /// by DriverForDbaseDbf.
        /// </summary>
        public string DriverForParadoxDb
        {
            get
            {
                string returnValue =
                m_pSession.GetStringOptionValue("DbDatabases");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("DbDatabases", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Boolean flag stored as 0 or 1; LogFileName and LogMessageLevel are separate options, and
        /// setting this flag does not change them.
        /// </summary>
        public bool LogFileActive
        {
            get
            {
                bool returnValue =
               0 != m_pSession.GetIntOptionValue("LogFileActive");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetIntOptionValue("LogFileActive", (value) ? 1 : 0);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The file name is forwarded unchanged, so whether a relative name resolves against any
        /// directory is up to the session.
        /// </summary>
        public string LogFileName
        {
            get
            {
                string returnValue =
                 m_pSession.GetStringOptionValue("LogFileName");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("LogFileName", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Integer level passed through as it is, with no range check in this class.
        /// </summary>
        public int LogMessageLevel
        {
            get
            {
                int returnValue =
                m_pSession.GetIntOptionValue("LogMessageLevel");
                GC.KeepAlive(this);
                return returnValue;
            }

            set
            {
                m_pSession.SetIntOptionValue("LogMessageLevel", value);
                GC.KeepAlive(this);
            }

        }

        /// <summary>
        /// Forwarded as a plain string, like QueryFileDirectory, with no path checks here.
        /// </summary>
        public string CacheFileDirectory
        {
            get
            {
                string returnValue =
                m_pSession.GetStringOptionValue("CacheFileDirectory");
                GC.KeepAlive(this);
                return returnValue;
            }
            set
            {
                m_pSession.SetStringOptionValue("CacheFileDirectory", value);
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Forwards the enum value to the session to choose which options page is active; unlike
        /// the properties, it reads no value back.
        /// </summary>
        public void SetActivePreferencePage(Constants.PreferenceType type)
        {
            m_pSession.SetActiveOptionPage(type);
            GC.KeepAlive(this);
        }

        /// <summary>
        /// The distance unit setting is a free string with no validation here, so an unknown unit
        /// name reaches the session unchanged.
        /// </summary>
        public string MapDistUnits
        {
            get
            {
                string returnValue =
               m_pSession.GetStringOptionValue("MapDistUnits");
                GC.KeepAlive(this);
                return returnValue;
            }

            set
            {
                m_pSession.SetStringOptionValue("MapDistUnits", value);
                GC.KeepAlive(this);
            }

        }

        /// <summary>
        /// The body is empty, so disposing releases nothing and leaves the session reference in
        /// place.
        /// </summary>
        protected void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// Because m_pSession is not cleared, properties keep working after Dispose; the call only
        /// runs the empty Dispose(bool) and suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
