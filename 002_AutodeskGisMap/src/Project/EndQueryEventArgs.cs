using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Project
{
  /// <summary>
  /// Carries the ids that a query returned, with the collection passed on as given.
  /// </summary>
  public class EndQueryEventArgs : EventArgs
  {
    private ObjectIdCollection m_IdColl;

    /// <summary>
    /// constructor with the queried objects 
    /// </summary>
    public EndQueryEventArgs(ObjectIdCollection queriedObjects)
    {
      m_IdColl = queriedObjects;
    }

    /// <summary>
    /// the queried objects
    /// </summary>
    public ObjectIdCollection QueriedObjects
    {
      get { return( m_IdColl ); }
    }
  };
}
