using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Project
{
  /// <summary>
  /// Carries the two object ids whose swap was stopped.
  /// </summary>
  public class AbortSwapIdEventArgs : EventArgs
  {
    private ObjectId m_Id1;
    private ObjectId m_Id2;

    /// <summary>
    /// constructor with the two object ids to swap
    /// </summary>
    public AbortSwapIdEventArgs(ObjectId id1, ObjectId id2)
    {
      m_Id1 = id1;
      m_Id2 = id2;
    }

    /// The object id 
    public ObjectId Id1 { get { return( m_Id1 ); }}

    /// The object id 
    public ObjectId Id2 { get { return ( m_Id2 ); }}
  };
}
