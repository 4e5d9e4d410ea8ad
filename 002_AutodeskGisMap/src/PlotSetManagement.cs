namespace Autodesk.Gis.Map
{
    public sealed class PlotSetManagement
    {
        private PlotSetDefinition m_pDefinition;
        //
        // Constructors
        //
        internal PlotSetManagement()
        {
            // One definition object is created per manager and returned by Current for its whole
            // lifetime.
            m_pDefinition = new PlotSetDefinition();
        }

        /// <summary>
        /// Initializes the feature mode for plot sets.
        /// </summary>
        /// This function will get the default settings from registry keys stored in the database. 
        /// If the value cannot be correctly retrieved, the following standard values will be set:
        /// 	Key "Plot Layer" set to "Off"
        /// 	Key "PageSize" set to "11.38, 8.05, 0.46, 0.22"
        /// 	Key "Plot Output" set to "Paper"
        /// 	Key "Plot Title" set to ""
        /// 	Key "Plot Device name" set to ""
        /// 	Key "Plot Style" set to ""
        /// 	Key "Show SBT" set to "Off"
        /// 	Key "Block Name" set to ""
        /// 	Key "Plot Rotation" set to "0"
        /// 	Key "Plot RWD" set to ""
        public void Initialize()
        {
            // Every plot-set call checks the native status, so a failing native step throws
            // instead of returning silently.
            Interop.CheckPlotSetError(NativeMethods.map_pltInit());
        }

        /// <summary>
        /// Destroys the feature mode settings.
        /// </summary>
        public void Cleanup()
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltCleanup());
        }

        /// <summary>
        /// Plots the drawing for the plot set definition that is set as current plot set definition.
        /// </summary>
        /// <remarks>The blocks will be painted in order of the block list
        /// and also in accordance with the visible flags.
        /// The visible layers will be modified to contain only the active block.
        /// If no plot rotation is defined in the definition, the rotation is determined
        /// at runtime. For more details, refer to Geospatial API Help.</remarks>
        public void Plot() 
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltPlot());
        }

        /// <summary>
        /// Restores all modified settings from plot mode to work mode.
        /// </summary>
        public void Restore()
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltRestore());
        }

        /// <summary>
        /// Reads definition from storage to table.
        /// </summary>
        public void ReadInDefinition()
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltDefRead());
        }

        /// <summary>
        /// Saves current definition from table to storage.
        /// </summary>
        public void Save()
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltDefSave());
        }

        //
        // Functions
        //
        unsafe public System.Collections.Specialized.StringCollection GetBlockList()
        {
            // The native block list is a result-buffer chain that this method must free.
            resbuf *resList;
            System.Collections.Specialized.StringCollection blks = null; 
            resList = NativeMethods.map_pltBlkList();

            blks = null;
            // Copies the names out before the buffer is freed, so the returned collection does not
            // depend on native memory.
            Interop.CreateStringCollectionFromResBuf(resList, ref blks);
            //Release memory of resList
            NativeMethods.acutRelRb(resList);
            return blks;
        }
        
        /// <summary>
        /// The PlotSetDefinition class holds Definitions applied to feature mode only.
        /// </summary>
        public PlotSetDefinition Current { get { return m_pDefinition; } }
    }

    /// <summary>
    /// Class that holds Plot Set Definitions
    /// </summary>
    public  sealed class PlotSetDefinition
    {
        /// <summary>
        /// Result-buffer type codes used with acutBuildList: real, nil (false) and T (true).
        /// </summary>
        private const int RTREAL = 5001;
        private const int RTNIL = 5019;
        private const int RTT = 5021;

        internal PlotSetDefinition()
        {

        }
        /// <summary> Saves the definition of the current plot set. </summary>
        public void Save()
        {
            Interop.CheckPlotSetError(NativeMethods.map_pltCurrSave());
        }

        /// <summary>
        /// A bool is sent as a type code with no value: RTNIL for false and RTT for true. The
        /// trailing 0 ends the acutBuildList arguments.
        /// </summary>
        unsafe void SetBoolProperty(char* pszAttr, bool bVal)
        {
            int variety;
            if (bVal == false)
            {
                variety = RTNIL;
            }
            else
            {
                variety = RTT;
            }

            // convert into result buffer
            resbuf* pRes = NativeMethods.acutBuildList(variety, 0);
            // define current
            Interop.CheckPlotSetError(NativeMethods.map_pltCurrSet(pszAttr, pRes));
            //Release memory of pRes
            NativeMethods.acutRelRb(pRes);

        }

        /// <summary>
        /// Builds a one-element real list ended by 0, and frees it after the set call.
        /// </summary>
        unsafe void SetDoubleProperty(char* pszAttr, double dVal)
        {
            // convert to resbuf
            resbuf* pRes = NativeMethods.acutBuildList(RTREAL, dVal, 0);
            // define current
            Interop.CheckPlotSetError(NativeMethods.map_pltCurrSet(pszAttr, pRes));
            //Release memory of pRes
            NativeMethods.acutRelRb(pRes);

        }
    }
}
