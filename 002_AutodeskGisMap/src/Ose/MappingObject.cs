/*
 * Wraps a native OSE object made from a connection. Each property reads live native state: the
 * Oracle ID pointer, feature name, edit-set membership and the up-to-date, modified and erased
 * flags. AddToEditSet and RemoveFromEditSet change membership and hand their success flags to
 * Interop.CheckBool.
 */
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public sealed partial class MappingObject :
     DisposableWrapper
{
    internal unsafe AcMapOSEObject* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEObject*) hptr.ToPointer();
    }
    internal  MappingObject(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
    }

    public static MappingObject Create(
        Connection connection)
    { 
        return(new MappingObject(connection));

    }

    /// <summary>
    /// Returns the native ID's address as a bare IntPtr rather than a managed value.
    /// </summary>
    public unsafe  System.IntPtr OracleID  { 
        get {
            System.IntPtr ret;
            ret = new System.IntPtr((void*) Autodesk.Gis.Map.Ose.Module1.OseObjectGetOracleId((AcMapOSEObject*) GetImpObj()));
            return ret;
        }
    }

    public unsafe  string FeatureName  { 
        get {
            return new string(Autodesk.Gis.Map.Ose.Module1.OseObjectGetFeatureName((AcMapOSEObject*) GetImpObj()));
        }
    }

    /// <summary>
    /// Read again on every access, so it reflects AddToEditSet and RemoveFromEditSet calls made
    /// since the last read.
    /// </summary>
    public unsafe  bool InEditSet  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseObjectIsInEditSet((AcMapOSEObject*) GetImpObj()))
;
        }
    }

    /// <summary>
    /// The native success flag goes to CheckBool, and nothing is returned to the caller.
    /// RemoveFromEditSet follows the same pattern.
    /// </summary>
    public unsafe  void AddToEditSet()
    {
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseObjectAddToEditSet((AcMapOSEObject*) GetImpObj()));
    }

    public unsafe  void RemoveFromEditSet()
    {
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseObjectRemoveFromEditSet((AcMapOSEObject*) GetImpObj()));
    }

    public unsafe  bool UpToDate  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseObjectIsUpToDate((AcMapOSEObject*) GetImpObj()))
;
        }
    }

    /// <summary>
    /// Like UpToDate and Erased, this comes straight from the native object on each read.
    /// </summary>
    public unsafe  bool Modified  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseObjectIsModified((AcMapOSEObject*) GetImpObj()))
;
        }
    }

    public unsafe  bool Erased  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseObjectIsErased((AcMapOSEObject*) GetImpObj()))
;
        }
    }
}
}
