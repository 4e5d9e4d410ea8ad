using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.ImportExport;
using Autodesk.Gis.Map.Forms;
using Autodesk.Gis.Map.ObjectData;

namespace Autodesk.Gis.Map.Project
{
  [Wrapper("AcMapProject")]
  public sealed partial class ProjectModel : DisposableWrapper
  {
    /// <summary>
    /// Factory used by the native side; the wrapper instance comes from ManagedMapApi rather than
    /// from the constructor, so one native project maps to the wrapper it hands back.
    /// </summary>
    internal static ProjectModel Create(IntPtr unmgdObj)
    {
      return ManagedMapApi.ProjectModel(unmgdObj);
    }

    /// <summary>
    /// Called when the native project is deleted or its creation aborted, so the API layer can drop
    /// its wrapper for that pointer.
    /// </summary>
    internal static void Remove(IntPtr unmgdObj)
    {
      ManagedMapApi.ProjectModelDeletedOrAborted(unmgdObj);
    }

    /// <summary>
    /// Returns the raw native pointer. KeepAlive holds this wrapper reachable until the pointer has
    /// been read, so a finalizer cannot run while the cast is in progress.
    /// </summary>
    internal unsafe AcMapProject* GetImpObj()
    {
      IntPtr intPtr = UnmanagedObject;
      void* pUnmanagedObj = intPtr.ToPointer();
      GC.KeepAlive(this);
      return (AcMapProject*)pUnmanagedObj;
    }

    // Initialize to null

    private ObjectData.Tables m_pODTables;
    /// <summary>
    /// Cached child wrappers below start null and are built lazily by their properties; several
    /// fields are only reset in the constructor here.
    /// </summary>
    private DrawingSet m_pDrawingSet;
    private SaveSet m_pSaveSet;
    private Query.QueryLibrary m_pQueryCategories;
    private RangeLibrary m_pRangeTables;
    private Autodesk.Gis.Map.Classification.ClassificationManager m_pClassificationMgr;
    private ProjectOptions m_pProjectOptions;
    private MapUtility m_pMapUtil;
    private Query.QueryModel m_pCurQuery;
    private Topology.Topologies m_pTopologies;
    private Filters.ObjectFilters m_pFilters;
    private PlotSetManagement m_pPlotSetMgr;
    private Autodesk.Gis.Map.Annotation.Annotations m_pAnno;

    /// <summary>
    /// Each event keeps its own private delegate so the custom add and remove accessors can tell
    /// when the first handler arrives and the last one leaves.
    /// </summary>
    private StringOptionModifiedEventHandler m_StringOptionModified;

    private IntOptionModifiedEventHandler m_IntOptionModified;

    private EventHandler m_BeginOpen;

    private EventHandler m_EndOpen;

    private EventHandler m_BeginClose;

    private EventHandler m_EndClose;

    private EventHandler m_BeginSave;

    private EventHandler m_EndSave;

    private EventHandler m_BeginDestroy;

    private CSChangeEventHandler m_BeginCSChange;

    private CSChangeEventHandler m_EndCSChange;

    private CSChangeEventHandler m_AbortCSChange;

    private EventHandler m_BeginQuery;

    private EndQueryEventHandler m_EndQuery;

    private EventHandler m_BeginSaveBack;

    private EventHandler m_EndSaveBack;

    private BeginSwapIdEventHandler m_BeginSwapId;

    private EndSwapIdEventHandler m_EndSwapId;

    private AbortSwapIdEventHandler m_AbortSwapId;

    private BeginTransformEventHandler m_BeginTransform;

    private EventHandler m_EndTransform;

    /// <summary>
    /// Native reactor objects shared by groups of events; they start null and are reference-counted
    /// through the AddRef and Release helpers, keyed by the event's bit value.
    /// </summary>
    private unsafe COptionsReactorImpl* m_OptionsReactor;
    private unsafe CProjectReactorImpl* m_ProjectReactor;
    private unsafe CEventReactorImpl* m_EventReactor;

    /// <summary>
    /// Held in a field so the same delegate instance that was subscribed to BeginDestroy can be
    /// identified later.
    /// </summary>
    private EventHandler m_goodByeEventHandler;


    /// <summary>
    /// Used to gain access to annotation creation services.
    /// </summary>
    /// <value>
    /// Returns an <see cref="T:Autodesk.Gis.Map.Annotation.Annotations">Autodesk_Map_Annotation_Annotations</see>
    /// object.
    /// </value>
    /// <remarks>
    /// <para>
    /// Use the <see cref="T:Autodesk.Gis.Map.Annotation.Annotations">Autodesk_Map_Annotation_Annotations</see>
    /// object to create the object data attributes through attribute definitions
    /// that are part of an input set. For more information, see
    /// <see cref="T:Autodesk.Gis.Map.Annotation.Annotations">Autodesk_Map_Annotation_Annotations</see>.
    /// </para>
    /// <para>
    /// To access the <see cref="T:Autodesk.Gis.Map.Annotation.Annotations">Autodesk_Map_Annotation_Annotations</see>
    /// object, use the <c>ProjectModel</c> object. You cannot use the constructor;
    /// you must use the following syntax:
    /// <c>ProjectModel.Annotations</c>.
    /// </para>
    /// <para>
    /// To retrieve an instance of the AutoCAD Map 3D <c>ProjectModel</c> object,
    /// use the <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Application</see>
    /// property of the <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">MapApplication</see>
    /// object. For more information, see
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>.
    /// </para>
    /// <para>
    /// For more information about using the <see cref="T:Autodesk.Gis.Map.Annotation.Annotations">Autodesk_Map_Annotation_Annotations</see>
    /// object, see the Annotations topic in the AutoCAD Map 3D API Developer's
    /// Guide.
    /// </para>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example uses the Annotations object to create text 
    /// ' annotation in the drawing and assign an attribute. 
    /// ' Make sure you have an input set defined in AutoCAD Map 3D 
    /// ' that contains an input set for the annotation. 
    ///  Public Sub AnnotationCreate() 
    ///    Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///    Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///    pProj = mapApp.ActiveProject 
    ///    Dim LocationOfTheNewAnnotation(2) As Double 
    ///    LocationOfTheNewAnnotation(0) = 361996.2917074402 
    ///    LocationOfTheNewAnnotation(1) = 7733554.126119225 
    ///    LocationOfTheNewAnnotation(2) = 0 
    ///  
    ///    'Gets the object data Tables object in the drawing 
    ///    Dim pODTbls As Autodesk.Gis.Map.ObjectData.Tables 
    ///    pODTbls = pProj.ODTables() 
    ///    'Opens the attribute definition table of the input set for 
    ///    creating the annotation 
    ///    Dim pTable As Autodesk.Gis.Map.ObjectData.Table 
    ///    'Ensure the input set that has this definition is defined in 
    ///    Autodesk_Map_Project_ProjectModel. 
    ///    pTable = pODTbls.Open("MY-ANNOTATION-ATTR-INPUT-SET") 
    ///    'Get the attribute column Definitions.
    ///    Dim pCds As ObjectData.ColumnDefinitions
    ///    pCds = pTable.ColumnDefinitions 
    ///    Dim attrName As String 
    ///    attrName = my_definition. 
    ///    Dim attrValue As String 
    ///    attrValue = "my_attribue_value" 
    ///    Dim pad As Autodesk.Gis.Map.ObjectData.AttributeCollectionTable 
    ///    Dim pACs As Autodesk.Gis.Map.ObjectData.AttributeCollections 
    ///    pad = New Autodesk.Gis.Map.ObjectData.AttributeCollectionTable 
    ///    pad.Name = attrName 
    ///    pad.Value = attrValue 
    ///    pACs = pTable.CreateAttributes(0) 
    ///    pACs.Add(pad) 
    ///    'Assign the correct layer name 
    ///    Dim layerName As String 
    ///    layerName = "ANNOTATION" 
    ///    'Create the point (px,py) and assign the layer name to the point.
    ///    Dim oIws As Autodesk.Gis.Map.Annotation.InputSettings 
    ///    oIws = pProj.DrawingSet.ActiveDefinition.InputSettings 
    ///    oIws.LayerName = "ANNOTATION"* 
    ///    'Create the annotation. 
    ///    Dim annotation As Autodesk.Gis.Map.Annotation.Annotation 
    ///    annotation=
    ///    pProj.Annotations.Add(oIws,LocationOfTheNewAnnotation,attrName,attrValue)' 
    /// </code>
    /// </example>
    public Autodesk.Gis.Map.Annotation.Annotations Annotations
    {
      get
      {
        // Returns null while the project is not active, so callers must check the result; the
        // cached object is kept even when the project later becomes inactive.
        if (Active)
        {
          if (null == m_pAnno)
          {
            m_pAnno = new Autodesk.Gis.Map.Annotation.Annotations();
          }
          return m_pAnno;
        }
        else{
          return null;
        }
      }
    }

    /// <summary>
    /// Used to manage PlotSet objects.
    /// </summary>
    /// <value>
    /// Returns the <see cref="T:Autodesk.Gis.Map.Project.ProjectModel.PlotSetManagement">PlotSetManagement</see>
    /// object.
    /// </value>
    /// <remarks>
    /// <para>
    /// Use the <c>PlotSetManagement</c> object to create, close, and modify <c>PlotSets</c>.
    /// For more information, see <see cref="T:Autodesk.Gis.Map.Project.ProjectModel.PlotSetManagement">PlotSetManagement</see>.
    /// </para>
    /// <para>To access the <c>PlotSetManagement</c> object, use the <c>ProjectModel</c>
    /// object. You cannot use the constructor; you must use the following syntax:
    /// <c>ProjectModel.PlotSetManagement</c>.</para>
    /// <para>To retrieve an instance of the AutoCAD Map 3D <c>ProjectModel</c>
    /// object, use the <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Application</see>
    /// property of the <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">MapApplication</see>
    /// object. For more information, see <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>.</para>
    /// <para>For more information about using the <c>PlotSetManagement</c> object,
    /// see the Plot Management topic in the AutoCAD Map 3D API Developer's Guide.</para>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example gets the PlotSetManagement object and 
    /// ' then lists the PlotSet objects. 
    /// Public Sub projPlotMgr() 
    ///    Dim mapApp As Autodesk.Gis.Map.Utilities.MapApplication
    ///    Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///    pProj = mapApp.ActiveProject 
    ///    Dim plotSetMgr As Autodesk.Gis.Map.Project.PlotSetManagement 
    ///    plotSetMgr = pProj.PlotSetManagement 
    ///    Dim stPlotSetName As String 
    ///    Dim pPlotSet As Autodesk.Gis.Map.Project.PlotSet 
    ///    For i As Integer = 1 To plotSetMgr.Count. 
    ///    {
    ///       pPlotSet = plotSetMgr.Item(i) 
    ///       stPlotSetName = pPlotSet.Name 
    ///    } 
    /// End Sub 
    /// </code>
    /// </example>
    public PlotSetManagement PlotSetManagement
    {
      get
      {
        // Same rule as Annotations: null when not active, otherwise one cached instance per
        // wrapper.
        if (Active)
        {
          if (null == m_pPlotSetMgr)
          {
            m_pPlotSetMgr = new PlotSetManagement();
          }
          return m_pPlotSetMgr;
        }
        else{
          return null;
        }
      }
    }

    /// <summary>
    /// The ObjectFilters object contains a series of methods that support all
    /// the tasks for managing object filters.
    /// </summary>
    /// <value>
    /// Returns an <see cref="T:Autodesk.Gis.Map.Filters.ObjectFilters">Autodesk_Map_Filters_ObjectFilters</see>
    /// object.
    /// </value>
    /// <remarks>
    /// <para>
    /// To access the <see cref="T:Autodesk.Gis.Map.Filters.ObjectFilters">Autodesk_Map_Filters_ObjectFilters</see>
    /// object, use the <see cref="T:Autodesk.Gis.Map.Project.ProjectModel">Autodesk_Map_Project_ProjectModel</see>
    /// object. You cannot use the constructor;
    /// you must use the following syntax:
    /// <c>ProjectModel.Filters</c>.
    /// </para>
    /// <para>
    /// To retrieve an instance of the AutoCAD Map 3D ProjectModel object, use
    /// the
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Application</see>
    /// property of the
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>
    /// object. For more information, see
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>.
    /// </para>
    /// <para>
    /// For more information about using the ObjectFilters object, see the Filters
    /// topic in the API Developer's Guide.
    /// </para>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example creates an ObjectFilter object and 
    /// ' adds it to a FiltersCollection object.
    /// ' Then it retrieves the ObjectFilter's definition. 
    /// ' See the Autodesk.Gis.Map.Filters.Filter example 
    ///  for an additional example. 
    /// Imports  Autodesk.Gis.Map 
    /// Public Sub FiltersAdd() 
    ///    Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///    Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///    pProj = mapApp.ActiveProject 
    ///    Dim objFilters As Autodesk.Gis.Map.Filters.ObjectFilters 
    ///    objFilters = pProj.Filters 
    ///    Dim sFilter As Autodesk.Gis.Map.Filters.Filter 
    ///    'Create a filter for polylines on the BASE layer 
    ///    sFilter = objFilters.Create("MyFilter", _ 
    ///              "(_layer = ""BASE"" .AND. _objecttype = 
    ///                Autodesk_Gis_Map_Constants.OBJECT_TYPE_LWPLINE)" ) 
    ///    Dim allFilters As Autodesk.Gis.Map.Filters.FiltersCollection 
    ///    allFilters = objFilters.Filters 
    ///    'Add new filter to FiltersCollection 
    ///    allFilters.Add(sFilter) 
    /// End Sub
    /// </code>
    /// </example>
    public Autodesk.Gis.Map.Filters.ObjectFilters Filters
    {
      get
      {
        // Null when the project is not active; the filters object is created once and reused
        // afterwards.
        if (Active)
        {
          if (null == m_pFilters)
          {
            m_pFilters = new Autodesk.Gis.Map.Filters.ObjectFilters();
          }
          return m_pFilters;
        }
        return null;
      }
    }

    /// <summary>
    /// Used to control access to topologies.
    /// </summary>
    /// <value>
    /// Returns the Topologies object.
    /// </value>
    /// <remarks>
    /// <p>Use the Topologies object to create, maintain, validate, and delete
    /// topologies in a drawing. The Topologies object contains methods that
    /// allow you to register topologies. For more information, see Topologies.</p>
    /// <p>To access the Topologies object, use the ProjectModel object. You cannot
    /// use the constructor; you must use the following syntax:
    /// <c>ProjectModel.Topologies</c>.</p>
    /// <p>To retrieve an instance of the AutoCAD Map 3D ProjectModel object,
    /// use the Application property of the Autodesk.Gis.Map.Utilities.MapApplication
    /// object. For more information, see Autodesk_Map_Project_ProjectModel and
    /// Autodesk.Gis.Map.Utilities.MapApplication.</p>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example gets the Topologies object for the project, 
    /// ' then uses the Create method to create a topology with three 
    /// ' datasources: two Oracle Spatial feature sources (ptsTopol 
    /// ' and polyTopol) and an AutoCAD drawing file (ptsdwg.dwg).
    /// ' This procedure assumes that you have already registered 
    /// ' datasources with the aliases "ptsTopol", "polyTopol",
    /// ' and "ptsdwg".
    /// Imports Autodesk.Gis.Map.Project 
    /// Public Sub CreateTopology() 
    ///    Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///    Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///    pProj = mapApp.ActiveProject 
    ///    ' Create the topology 
    ///    Dim twoDTopology As Autodesk.Gis.Map.Topology.Topology = 
    ///       pProj.Topologies.Create("MyTopology") 
    ///    Dim ptsLayers As Autodesk.Gis.Map.Topology.FeatureLayers 
    ///    Dim polyLayers As Autodesk.Gis.Map.Topology.FeatureLayers 
    ///    Dim dwgLayers As Autodesk.Gis.Map.Topology.FeatureLayers 
    ///    'Add Oracle Spatial layers 
    ///    ptsLayers = twoDTopology.AddFeatureClasses(twoDTopology. 
    ///                LookupEntry("ptsTopol"), Nothing,
    ///                "mylayer;mylayer2") 
    ///    polyLayers = twoDTopology.AddFeatureClasses(twoDTopology.
    ///                 LookupEntry("polyTopol"), Nothing, 
    ///                 "mylayer3;mylayer4") 
    ///    'Add AutoCAD drawing layers 
    ///    dwgLayers = twoDTopology.AddFeatureClasses(twoDTopology.
    ///                LookupEntry("ptsdwg"), Nothing, "mylayer5") 
    ///    'How many layers ?! 
    ///    Dim szPts As Integer = ptsLayers.Count 
    ///    Dim szPoly As Integer = polyLayers.Count
    ///    Dim szDwg As Integer = dwgLayers.Count 
    /// End Sub 
    /// </code>
    /// </example>
    public Autodesk.Gis.Map.Topology.Topologies Topologies
    {
      get
      {
        // Null when the project is not active; the topologies object is created once and reused
        // afterwards.
        if (Active)
        {
          if (null == m_pTopologies)
          {
            m_pTopologies = new Autodesk.Gis.Map.Topology.Topologies();
          }
          return m_pTopologies;
        }
        return null;
      }
    }

    /// <summary>
    /// Used to load a file into the QueryModel object.
    /// </summary>
    /// <param name="path">
    /// Specifies the path and file name of the XML file.
    /// </param>
    /// <remarks>
    /// <para>
    /// Use this method to load a file into the CurQuery property. You can
    /// specify an XML file that contains the query definitions.
    /// </para>
    /// <para>
    /// The QueryModel object uses XML files to store query information. After
    /// you load a query from an XML file into CurQuery, you can run the query.
    /// You can also save the CurQuery query to an XML file, using the Save
    /// method of QueryModel, and then reload that query later.
    /// </para>
    /// <para>
    /// To access the QueryModel object, use the CurQuery property of the
    /// <see cref="T:Autodesk.Gis.Map.Project.ProjectModel">ProjectModel</see>
    /// object. You can also create the QueryModel object from
    /// <see cref="M:Autodesk.Gis.Map.Project.ProjectModel.CreateQuery">CreateQuery</see>.
    /// </para>
    /// <note>
    /// Queries from command line, internal queries, and queries from the
    /// API all share the same query object, that is, if you perform an
    /// internal query or a command line query, the API can access that same
    /// query object.
    /// </note>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example loads the query from the specified XML file. 
    /// Sub LoadExternalQuery(path as String)
    ///    Dim mapApp As Autodesk.Gis.Map.Utilities.MapApplication = _ 
    ///      AcMapAddInModule1.CurMapApplication 
    ///    CreateQuery 'Create the CurQuery object 
    ///    mapApp.ActiveProject.CurQuery.Load(path) 
    ///End Sub 
    /// </code>
    /// </example>
    public void LoadExternalQuery(string path)
    {
      // Creates or replaces the current query first, so Load always targets a fresh query object
      // instead of whatever was cached.
      this.CreateQuery(true);
      // Load runs on the query just created, because CurQuery is non-null after CreateQuery.
      CurQuery.Load(path);
      GC.KeepAlive(this);
    }

    /// <summary>
    /// Used to specify the current query.
    /// </summary>
    /// <value>
    /// In C#, returns and accepts an
    /// <see cref="Autodesk.Gis.Map.Query.QueryModel" />
    /// object.
    /// </value>
    /// <remarks>
    /// <p>CurQuery stores the current query. For more information, see
    /// Autodesk_Map_Query_QueryModel.</p>
    /// <p>You can run the query in the CurQuery object. Typically, you will have
    /// a query already set up and saved in an XML file. You use the Load method
    /// on the QueryModel object to load the query and then run the query
    /// using the CurQuery property object.</p>
    /// <p>To retrieve an instance of the AutoCAD Map 3D ProjectModel object, use
    /// the Application property of the
    /// Autodesk.Gis.Map.MapApplication object.</p>
    /// <p>You cannot create a QueryModel object using the QueryModel constructor.</p>
    /// <p>For more information on running a typical query, see the query topics
    /// in the API Developer's Guide.</p>
    /// </remarks>
    public Query.QueryModel CurQuery
    {
      get
      {
        // On first read the query is created and filled from the project's current query, so API
        // and command-line queries share state.
        if (null == m_pCurQuery)
        {
          // CreateQuery is expected to set m_pCurQuery; if it did not, the next line would throw a
          // null reference.
          CreateQuery(true);
          m_pCurQuery.LoadFromCurrent();
        }
        GC.KeepAlive(this);
        return m_pCurQuery;
      }
      // Internal setter lets the query creation code install the model that CurQuery returns.
      internal set
      {
        m_pCurQuery = value;
      }
    }

    /// <summary>Used to get and set the project options and the project option
    /// settings.
    /// </summary>
    /// <value>
    /// Returns the
    /// <see cref="T:Autodesk.Gis.Map.Project.ProjectOptions">Autodesk_Map_Project_ProjectOptions</see>
    /// object.
    /// </value>
    /// <remarks>
    /// <para>
    /// Use the ProjectOptions object to get or set the project option string
    /// and integer settings of the current project.
    /// </para>
    /// <para>
    /// To retrieve an instance of the AutoCAD Map 3D ProjectModel object, use
    /// the Application property
    /// of the
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>
    /// object.
    /// For more information, see
    /// <see cref="T:Autodesk.Gis.Map.Utilities.MapApplication">Autodesk_Map_Utilities_MapApplication</see>.
    /// </para>
    /// <para>
    /// For more information about using the ProjectOptions object, see the
    /// Addins topic in the API Developer's Guide.
    /// </para>
    /// <para>
    /// The ProjectOptions object is accessible as a property of the corresponding
    /// ProjectModel object.
    /// </para>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' This example obtains an instance of the Project object, 
    /// ' then gets the setting for the drawing grid.
    /// ' You must have a project open to find the project grid settings.
    /// Public Sub GetOption() 
    ///    Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///    Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///    pProj = mapApp.ActiveProject 
    ///    Dim nReturn As Integer 
    ///    nReturn = pProj.Options.GetInteger(0, 0, "Miscellaneous", "SnapToGridON", 0, 0) 
    ///    Return nReturn 
    /// End Sub 
    /// </code>
    /// </example>
    public ProjectOptions Options
    {
      get
      {
        // Unlike the services above, options are created without checking Active, and the wrapper
        // passes itself so the options can refer back to this project.
        if (null == m_pProjectOptions)
        {
          m_pProjectOptions = new ProjectOptions(this);
        }
        return m_pProjectOptions;
      }
    }

    /// <summary>
    /// Used to access map utility functions.
    /// </summary>
    /// <value>
    /// Returns the
    /// <see cref="T:Autodesk.Gis.Map.Project.MapUtility">Autodesk_Map_Project_MapUtility</see>
    /// object.
    /// </value>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    /// ' Gets an instance of the MapUtility object from the ProjectModel
    /// ' object and uses the MapUtility.ArcToPolyline method 
    /// ' to convert an arc to a polyline. 
    ///   Public Sub ArcConversion() 
    ///     Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///     Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///     pProj = mapApp.ActiveProject 
    ///     Dim p1(2) As Double 
    ///     p1(2) = 1.0 
    ///       'Assign the location of the point 
    ///       p1(0) = 361419.3207540888 
    ///       p1(1) = 7733502.330421126 
    ///       p1(2) = 0 
    ///     Dim p2(2) As Double 
    ///       'Assign the location of the point 
    ///       p2(0) = 361419.3435801957 
    ///       p2(1) = 7733502.337148747 
    ///       p2(2) = 0 
    ///     Dim p3(2) As Double 
    ///       p3(0) = 361419.2519424332 
    ///       p3(1) = 7733502.403955741 
    ///       p3(2) = 0 
    ///     Dim pGeCircle As Autodesk.Gis.Map.Geometry.GeCircle 
    ///     pGeCircle = New Autodesk.Gis.Map.Geometry.GeCircle(p1, p2, p3) 
    ///     Dim pGeArcData As Autodesk.Gis.Map.Geometry.GeArcData 
    ///     pGeArcData = New Autodesk.Gis.Map.Geometry.GeArcData(pGeCircle) 
    ///     'Convert the arc to a polyline. Gets an instance of MapApplication 
    ///     'with .NET "shortcut" syntax. 
    ///     Using (New Autodesk.Gis.Map.Utilities.MapApplication) 
    ///       Dim pLine As AcadPolyline 
    ///       pLine = pProj.MapUtility.ArcToPolyline(pGeArcData, 
    ///               AcMapProject.ArcDiscretizationType.amArcDicretLen, 0.1) 
    ///    End Using 
    ///  End Sub 
    ///  </code>
    /// </example>
    public Autodesk.Gis.Map.MapUtility MapUtility
    {
      get
      {
        // Also created without an Active check and cached for the life of the wrapper.
        if (null == m_pMapUtil)
        {
          m_pMapUtil = new MapUtility();
        }
        return m_pMapUtil;
      }
    }

    /// <summary>
    /// Creates a QueryModel object.
    /// </summary>
    /// <returns>
    /// Returns the
    /// <see cref="T:Autodesk.Gis.Map.Query.QueryModel">Autodesk_Map_Query_QueryModel</see>
    /// object.
    /// </returns>
    /// <remarks>
    /// <p>You can use this method to create a new QueryModel object. The QueryModel
    /// object is also created when you access the CurQuery property, but if
    /// the QueryModel does not exist, it creates it.</p>
    /// <p>Queries from autocommands, internal queries, and queries from the API
    /// all share the same query object; that is, if you perform an internal query
    /// or an autocommand query, the API can access that same query object.</p>
    /// <p>For more information on queries, see the Queries topic in the AutoCAD
    /// Map 3D API Developer's Guide.</p>
    /// </remarks>
    /// <example>
    /// <code>
    /// [Visual Basic .NET]
    ///' This example uses the CreateQuery method to create a QueryModel 
    ///' object. The example then creates a query definition, 
    ///' executes the query, and accesses the query's results. 
    ///   Sub QueryObjectDataTables()
    ///     Dim mapApp As New Autodesk.Gis.Map.Utilities.MapApplication 
    ///     Dim pProj As Autodesk.Gis.Map.Project.ProjectModel 
    ///     pProj = mapApp.ActiveProject 
    ///     ' The first parameter is for define(s) 
    ///     'The second parameter is composed of: 
    ///     '      1. a set of definitions 
    ///     '      2. the set's logical operator (and + or) 
    ///     '      3. case sensitivity 
    ///     '      4. include/exclude 
    ///     Dim qModel As Autodesk.Gis.Map.Query.QueryModel
    ///     qModel = pProj.CreateQuery(True) 
    ///     qModel.SetExpression("([InputSetNameOdta].HasVal()", "Any", False, True) 
    ///     qModel.AddTable("InputSetNameOdta") 
    ///     'Execute the query against the project model. A return value of -1 
    ///     'indicates an error. 
    ///     Dim l1 As Integer = qModel.Execute 
    ///     If (l1 = -1) Then 
    ///         MsgBox("Execute Error number: " + l1) 
    ///         Return 
    ///     End If 
    ///     Dim qTable As Autodesk.Gis.Map.Query.QueryTable 
    ///     'Access the query results. 
    ///     For k = 0 to qModel.QueryTables.Count - 1
    ///        qTable = qModel.QueryTables(k) 
    ///        MsgBox("You have selected " + Convert.ToString(qTable.Count) + " records.") 
    ///     Next k 
    ///  End Sub
    /// </code>
    ///</example>
    public Query.QueryModel CreateQuery()
    {
      // The parameterless form passes false; CurQuery and LoadExternalQuery pass true.
      return CreateQuery(false);
    }

    /// <summary>
    /// Occurs when a string option value is modified.
    /// </summary>
    public event StringOptionModifiedEventHandler StringOptionModified
    {
      // The options reactor is referenced only when the first handler is added, so a project with
      // no listeners keeps no reactor mask for this event.
      add
      {
        // Checked before the handler is added; adding the same handler twice takes only one
        // reference, because the field is no longer null.
        if (null == m_StringOptionModified)
        {
          OptionsReactorAddRef(1);
        }
        m_StringOptionModified += value;
        GC.KeepAlive(this);
      }
      remove
      {
        // Release happens only after the last handler is removed. Removing a handler that was
        // never added still releases when the field is already null, so add and remove calls must
        // pair up.
        m_StringOptionModified -= value;
        if (null == m_StringOptionModified)
        {
          OptionsReactorRelease(1);
        }
      }
    }

    /// <summary>
    /// Occurs when an integer option value is modified.
    /// </summary>
    public event IntOptionModifiedEventHandler IntOptionModified
    {
      add
      {
        // Bit 2 is the integer-option flag in the options reactor; string options use bit 1.
        if (null == m_IntOptionModified)
        {
          OptionsReactorAddRef(2);
        }
        m_IntOptionModified += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_IntOptionModified -= value;
        if (null == m_IntOptionModified)
        {
          OptionsReactorRelease(2);
        }
      }
    }

    /// <summary>
    /// Occurs before a project has been opened.
    /// </summary>
    public event EventHandler BeginOpen
    {
      add
      {
        // Project reactor flags are powers of two: 4, 8, 16, 32, 64, 128 and 256 for open, close,
        // save and destroy, and 262144, 524288 and 1048576 for the coordinate-system events.
        if (null == m_BeginOpen)
        {
          ProjectReactorAddRef(4);
        }
        m_BeginOpen += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginOpen -= value;
        if (null == m_BeginOpen)
        {
          ProjectReactorRelease(4);
        }
      }
    }

    /// <summary>
    /// Occurs after a project has been opened.
    /// </summary>
    public event EventHandler EndOpen
    {
      add
      {
        if (null == m_EndOpen)
        {
          ProjectReactorAddRef(8);
        }
        m_EndOpen += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndOpen -= value;
        if (null == m_EndOpen)
        {
          ProjectReactorRelease(8);
        }
      }
    }

    /// <summary>
    /// Occurs before a project has been closed.
    /// </summary>
    public event EventHandler BeginClose
    {
      add
      {
        if (null == m_BeginClose)
        {
          ProjectReactorAddRef(16);
        }
        m_BeginClose += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginClose -= value;
        if (null == m_BeginClose)
        {
          ProjectReactorRelease(16);
        }
      }
    }

    /// <summary>
    /// Occurs after a project has been closed.
    /// </summary>
    public event EventHandler EndClose
    {
      add
      {
        if (null == m_EndClose)
        {
          ProjectReactorAddRef(32);
        }
        m_EndClose += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndClose -= value;
        if (null == m_EndClose)
        {
          ProjectReactorRelease(32);
        }
      }
    }

    /// <summary>
    /// Occurs before a project has been saved.
    /// </summary>
    public event EventHandler BeginSave
    {
      add
      {
        if (null == m_BeginSave)
        {
          ProjectReactorAddRef(64);
        }
        m_BeginSave += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginSave -= value;
        if (null == m_BeginSave)
        {
          ProjectReactorRelease(64);
        }
      }
    }

    /// <summary>
    /// Occurs after a project has been saved.
    /// </summary>
    public event EventHandler EndSave
    {
      add
      {
        if (null == m_EndSave)
        {
          ProjectReactorAddRef(128);
        }
        m_EndSave += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndSave -= value;
        if (null == m_EndSave)
        {
          ProjectReactorRelease(128);
        }
      }
    }

    /// <summary>
    /// Occurs before a project has been destroyed.
    /// </summary>
    public event EventHandler BeginDestroy
    {
      add
      {
        // The constructor subscribes goodBye here, so this delegate is never null after
        // construction and the 256 reference is held for the wrapper's lifetime.
        if (null == m_BeginDestroy)
        {
          ProjectReactorAddRef(256);
        }
        m_BeginDestroy += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginDestroy -= value;
        if (null == m_BeginDestroy)
        {
          ProjectReactorRelease(256);
        }
      }
    }

    /// <summary>
    /// Occurs before the project's coordinate system is changed.
    /// </summary>
    public event CSChangeEventHandler BeginCSChange
    {
      add
      {
        // 262144 is 2^18; the coordinate-system events take bits 18 to 20, after the event reactor
        // bits 9 to 17.
        if (null == m_BeginCSChange)
        {
          ProjectReactorAddRef(262144);
        }
        m_BeginCSChange += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginCSChange -= value;
        if (null == m_BeginCSChange)
        {
          ProjectReactorRelease(262144);
        }
      }
    }

    /// <summary>
    /// Occurs after the project's coordinate system has been changed.
    /// </summary>
    public event CSChangeEventHandler EndCSChange
    {
      add
      {
        if (null == m_EndCSChange)
        {
          ProjectReactorAddRef(524288);
        }
        m_EndCSChange += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndCSChange -= value;
        if (null == m_EndCSChange)
        {
          ProjectReactorRelease(524288);
        }
      }
    }

    /// <summary>
    /// Occurs when a coordinate system change is aborted.
    /// </summary>
    public event CSChangeEventHandler AbortCSChange
    {
      add
      {
        if (null == m_AbortCSChange)
        {
          ProjectReactorAddRef(1048576);
        }
        m_AbortCSChange += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_AbortCSChange -= value;
        if (null == m_AbortCSChange)
        {
          ProjectReactorRelease(1048576);
        }
      }
    }

    /// <summary>
    /// Occurs before a query starts executing.
    /// </summary>
    public event EventHandler BeginQuery
    {
      add
      {
        // Query, save-back, ID-swap and transform events use the separate event reactor with bits
        // 512 up to 131072, that is 2^9 to 2^17.
        if (null == m_BeginQuery)
        {
          EventReactorAddRef(512);
        }
        m_BeginQuery += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_BeginQuery -= value;
        if (null == m_BeginQuery)
        {
          EventReactorRelease(512);
        }
      }
    }

    /// <summary>
    /// Occurs after a query is executed.
    /// </summary>
    public event EndQueryEventHandler EndQuery
    {
      add
      {
        if (null == m_EndQuery)
        {
          EventReactorAddRef(1024);
        }
        m_EndQuery += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_EndQuery -= value;
        if (null == m_EndQuery)
        {
          EventReactorRelease(1024);
        }
      }
    }

    /// <summary>
    /// Occurs before a DrawingSet has been saved (according to the rules of
    /// the Save command).
    /// </summary>
    public event EventHandler BeginSaveBack
    {
      add
      {
        if (null == m_BeginSaveBack)
        {
          EventReactorAddRef(2048);
        }
        m_BeginSaveBack += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_BeginSaveBack -= value;
        if (null == m_BeginSaveBack)
        {
          EventReactorRelease(2048);
        }
      }
    }

    /// <summary>
    /// Occurs after a DrawingSet has been saved (according to the rules of
    /// the Save command).
    /// </summary>
    public event EventHandler EndSaveBack
    {
      add
      {
        if (null == m_EndSaveBack)
        {
          EventReactorAddRef(4096);
        }
        m_EndSaveBack += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndSaveBack -= value;
        if (null == m_EndSaveBack)
        {
          EventReactorRelease(4096);
        }
      }
    }

    /// <summary>
    /// Occurs when an object's ID is taken over by another object.
    /// </summary>
    public event BeginSwapIdEventHandler BeginSwapId
    {
      add
      {
        if (null == m_BeginSwapId)
        {
          EventReactorAddRef(8192);
        }
        m_BeginSwapId += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_BeginSwapId -= value;
        if (null == m_BeginSwapId)
        {
          EventReactorRelease(8192);
        }
      }
    }

    /// <summary>
    /// Occurs after an object takes over another object's ID.
    /// </summary>
    public event EndSwapIdEventHandler EndSwapId
    {
      add
      {
        if (null == m_EndSwapId)
        {
          EventReactorAddRef(16384);
        }
        m_EndSwapId += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_EndSwapId -= value;
        if (null == m_EndSwapId)
        {
          EventReactorRelease(16384);
        }
      }
    }

    /// <summary>
    /// Occurs when the command to replace an object's ID is aborted.
    /// </summary>
    public event AbortSwapIdEventHandler AbortSwapId
    {
      add
      {
        if (null == m_AbortSwapId)
        {
          EventReactorAddRef(32768);
        }
        m_AbortSwapId += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_AbortSwapId -= value;
        if (null == m_AbortSwapId)
        {
          EventReactorRelease(32768);
        }
      }
    }

    /// <summary>
    /// Occurs before a transform has been applied to a drawing.
    /// </summary>
    public event BeginTransformEventHandler BeginTransform
    {
      add
      {
        if (null == m_BeginTransform)
        {
          EventReactorAddRef(65536);
        }
        m_BeginTransform += value;
        GC.KeepAlive(this);
      }
      remove
      {

        m_BeginTransform -= value;
        if (null == m_BeginTransform)
        {
          EventReactorRelease(65536);
        }
      }
    }

    /// <summary>
    /// Occurs after a transform has been applied to a drawing.
    /// </summary>
    public event EventHandler EndTransform
    {
      add
      {
        if (null == m_EndTransform)
        {
          EventReactorAddRef(131072);
        }
        m_EndTransform += value;
        GC.KeepAlive(this);
      }
      remove
      {
        m_EndTransform -= value;
        if (null == m_EndTransform)
        {
          EventReactorRelease(131072);
        }
      }
    }

    internal void FireStringOptionModified(StringOptionModifiedEventArgs e)
    {
      // A local copy is not taken, so a handler removed on another thread between the check and
      // the call could leave a null delegate; raising is assumed to happen on one thread.
      if (null != m_StringOptionModified)
      {
        m_StringOptionModified(this, e);
      }
    }

    internal void FireIntOptionModified(IntOptionModifiedEventArgs e)
    {
      if (null != m_IntOptionModified)
      {
        m_IntOptionModified(this, e);
      }
    }

    internal void FireBeginOpen(EventArgs e)
    {
      if (null != m_BeginOpen)
      {
        m_BeginOpen(this, e);
      }
    }

    internal void FireEndOpen(EventArgs e)
    {
      if (null != m_EndOpen)
      {
        m_EndOpen(this, e);
      }
    }

    internal void FireBeginClose(EventArgs e)
    {
      if (null != m_BeginClose)
      {
        m_BeginClose(this, e);
      }
    }

    internal void FireEndClose(EventArgs e)
    {
      if (null != m_EndClose)
      {
        m_EndClose(this, e);
      }
    }

    internal void FireBeginSave(EventArgs e)
    {
      if (null != m_BeginSave)
      {
        m_BeginSave(this, e);
      }
    }

    internal void FireEndSave(EventArgs e)
    {
      if (null != m_EndSave)
      {
        m_EndSave(this, e);
      }
    }

    internal void FireBeginDestroy(EventArgs e)
    {
      // goodBye runs among these handlers and disposes this wrapper, so handlers added after it
      // see a disposed object.
      if (null != m_BeginDestroy)
      {
        m_BeginDestroy(this, e);
      }
    }

    internal void FireBeginCSChange(CSChangeEventArgs e)
    {
      if (null != m_BeginCSChange)
      {
        m_BeginCSChange(this, e);
      }
    }

    internal void FireEndCSChange(CSChangeEventArgs e)
    {
      if (null != m_EndCSChange)
      {
        m_EndCSChange(this, e);
      }
    }

    internal void FireAbortCSChange(CSChangeEventArgs e)
    {
      if (null != m_AbortCSChange)
      {
        m_AbortCSChange(this, e);
      }
    }

    internal void FireBeginQuery(EventArgs e)
    {
      if (null != m_BeginQuery)
      {
        m_BeginQuery(this, e);
      }
    }

    internal void FireEndQuery(EndQueryEventArgs e)
    {
      if (null != m_EndQuery)
      {
        m_EndQuery(this, e);
      }
    }

    internal void FireBeginSaveBack(EventArgs e)
    {
      if (null != m_BeginSaveBack)
      {
        m_BeginSaveBack(this, e);
      }
    }

    internal void FireEndSaveBack(EventArgs e)
    {
      if (null != m_EndSaveBack)
      {
        m_EndSaveBack(this, e);
      }
    }

    internal void FireBeginSwapId(BeginSwapIdEventArgs e)
    {
      if (null != m_BeginSwapId)
      {
        m_BeginSwapId(this, e);
      }
    }

    internal void FireEndSwapId(EndSwapIdEventArgs e)
    {
      if (null != m_EndSwapId)
      {
        m_EndSwapId(this, e);
      }
    }

    internal void FireAbortSwapId(AbortSwapIdEventArgs e)
    {
      if (null != m_AbortSwapId)
      {
        m_AbortSwapId(this, e);
      }
    }

    internal void FireBeginTransform(BeginTransformEventArgs e)
    {
      if (null != m_BeginTransform)
      {
        m_BeginTransform(this, e);
      }
    }

    internal void FireEndTransform(EventArgs e)
    {
      if (null != m_EndTransform)
      {
        m_EndTransform(this, e);
      }
    }

    //Initializer
    internal unsafe ProjectModel(IntPtr unmgdObj, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
      : base(unmgdObj, autoDelete)
    {
      // Tracks whether setup finished; if any step throws, the finally block disposes the base
      // wrapper so a half-built object does not keep the native pointer.
      bool fincompleted = false;
      try
      {
        m_pODTables = null;
        m_pDrawingSet = null;
        m_pSaveSet = null;
        m_pQueryCategories = null;
        m_pRangeTables = null;
        m_pClassificationMgr = null;
        m_pProjectOptions = null;
        m_pMapUtil = null;
        m_pCurQuery = null;
        m_pTopologies = null;
        m_pPlotSetMgr = null;
        m_pAnno = null;
        m_OptionsReactor = null;
        m_ProjectReactor = null;
        m_EventReactor = null;
        // Subscribing through the event accessor also takes the project reactor reference for bit
        // 256, so destroying the native project disposes this wrapper.
        m_goodByeEventHandler = goodBye;
        BeginDestroy += m_goodByeEventHandler;
        fincompleted = true;
      }
      finally
      {
        if (!fincompleted)
        {
          base.Dispose(true);
        }
      }
    }

    // A new Dispose() function that gets called when the object is deconstructed manually at the user's discretion.
    private void DisposeExplicit()
    {
      // Guards against double disposal, since Dispose may be reached both from user code and from
      // goodBye.
      if (!IsDisposed)
      {
        DisposeInternal(true);
      }
    }

    // A new Dispose() function that gets called by the destructor, from within the GC.
    private void DisposeFromFinalizer()
    {
      // Called on the finalizer path with false, so only unmanaged state may be touched there.
      DisposeInternal(false);
    }

    // A new DeleteUnmanagedObject function implementation that overrides the default one.
    protected sealed override void DeleteUnmanagedObject()
    {
    }

    // *************************
    // A wrapper wraps around a native unmanaged object.
    // There are two ways for the wrapper to destroy the object it wraps:
    //   (1) when the wrapper's destructor gets called (from the GC)
    //   (2) when some function explicitly call Dispose.
    // For case (1), if m_autoDelete is true, DeleteUnmanagedObject would be called.
    // For case (2), the user could pass true or false to Dispose.
    //    If Dispose is called with true, it behaves like (1).
    //    If Dispose is called with false, the function returns after the wrapper releases
    //      its hold on the underlying unmanaged object.
    //
    // We should set m_autoDelete to false when we do not want to delete the unmanaged object,
    //   such as in the cases when:
    //   (1) the unmanaged object has already been deleted, or
    //   (2) the unmanaged object is owned by itself or other unmanaged objects
    //         (therefore would be deleted anyway).
    //
    // The overridden version of Dispose might be called more than once, which should be safe.
    // *************************

    protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      // true is the explicit path and false the finalizer path; in both the base Dispose runs in
      // finally, even if the local cleanup throws.
      if (disposing)
      {
        try
        {
          DisposeExplicit();
        }
        finally
        {
          base.Dispose(true);
        }
      }
      else
      {
        try
        {
          DisposeFromFinalizer();
        }
        finally
        {
          base.Dispose(false);
        }
      }
    }

    /// <summary>
    /// BeginDestroy handler: disposes the wrapper when the native project is about to be destroyed,
    /// so no stale pointer stays reachable.
    /// </summary>
    private void goodBye(object sender, EventArgs unnamed)
    {
      Dispose();
    }
  }

  // end ProjectModel class
}
