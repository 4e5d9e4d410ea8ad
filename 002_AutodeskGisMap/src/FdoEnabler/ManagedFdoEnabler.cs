/*
 * Pairs an AutoCAD object's integer id with a sub-entity index as a comparable value type. It can
 * be built from managed ids or read from a native object through an unmanaged pointer, and it
 * converts back to an ObjectId by dropping the sub-entity part.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.FdoEnabler;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.EditorInput;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.FdoEnabler
{
	/// <summary>
	/// Implements .NET wrapper class for
	/// <see cref='AcMapObjectIdEx'/>
	/// </summary>
	[Wrapper("AcMapObjectIdEx")]
	public struct ObjectIdEx
	{
		internal Int32 m_id;
		internal Int32 m_subEntityId;
		#region Constructors

		/// <summary>
		/// Constructs from an ObjectId
		/// </summary>
		public ObjectIdEx(ObjectId value) 
		{ 
			// A plain ObjectId carries no sub-entity, so it becomes 0; ObjectIdEx(id) therefore
			// equals ObjectIdEx(id.OldId, 0).
			m_id = value.OldId;
			m_subEntityId = 0;
		}

		/// <summary>
		/// Alternative constructor
		/// </summary>
		public ObjectIdEx(int oldId, int subEntityId)
		{
			m_id = oldId;
			m_subEntityId = subEntityId;
		}
		internal ObjectIdEx (IntPtr 
			unmanagedPointer
			)
		{
			unsafe 
			{
				// The id is read as an int 4 bytes past the start of the native object, while the
				// sub-entity index comes from the native getter on the object itself.
				AcDbObjectId* __objectIdNative = (AcDbObjectId*)((byte*)unmanagedPointer.ToPointer() + 4);
				m_id = *(int*)__objectIdNative;
				AcMapObjectIdEx* __thisNative = (AcMapObjectIdEx*)unmanagedPointer.ToPointer();
				m_subEntityId =  Module1.AcMapObjectIdEx__get_SubEntityId (__thisNative);
			}
		}

		#endregion

		#region Properties
		/// <summary>
		/// Implements get and set accessor functions for property SubEntityId
		/// </summary>
		public int SubEntityId 
		{
			get { return m_subEntityId; }
			set { m_subEntityId = value; }
		}
		#endregion

		#region Methods
		public ObjectId ToObjectId()
		{
			// The sub-entity index is lost, so (7, 3) and (7, 0) convert to the same ObjectId.
			return new ObjectId((IntPtr)m_id);
		}
		#endregion

		#region Overridables
		[return: MarshalAs(UnmanagedType.U1)]
		public override bool Equals(object obj)
		{
			// Any other type, including null, compares unequal.
			if (!(obj is ObjectIdEx))
				return false;
			ObjectIdEx input = (ObjectIdEx)obj;

			return ((m_id == input.m_id && m_subEntityId == input.m_subEntityId) ? 1 : 0) == 1;
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator !=(ObjectIdEx left, ObjectIdEx right)
		{
			unsafe 
			{
				ObjectIdEx*  __left = &left;
				ObjectIdEx*  __right = &right;
				return ((__left->m_id == __right->m_id && __left->m_subEntityId == __right->m_subEntityId) ? 1 : 0) == 0;
			}
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator ==(ObjectIdEx left, ObjectIdEx right)
		{
			unsafe 
			{
				ObjectIdEx*  __left = &left;
				ObjectIdEx*  __right = &right;
				return ((__left->m_id == __right->m_id && __left->m_subEntityId == __right->m_subEntityId) ? 1 : 0) == 1;
			}
		}
		public override int GetHashCode()
		{
			// Hashing on the id alone stays consistent with equality, since equal values share an
			// id; (5, 1) and (5, 2) hash alike but compare unequal.
			return m_id;
		}
		public string ToString(IFormatProvider provider)
		{
			object[] args = new object[2];
			args[0] = m_id;
			args[1] = m_subEntityId;
			return System.String.Format(provider, @"({0})", args);
		}
		public override string ToString()
		{
			// A null provider makes String.Format use the current culture.
			return ToString(null);
		}
		#endregion

		#region Properties
		/// <summary>
		/// Implements get accessor functions for property OldId
		/// </summary>
		public int OldId
		{
			get
			{
				return m_id;
			}
		}
		#endregion

		#region Statics
		public static unsafe ObjectIdEx Null 
		{
			get 
			{
				ObjectIdEx v;
				// Both fields are zero, so this equals ObjectIdEx(0, 0).
				v.m_id = 0;
				v.m_subEntityId = 0;
				return v;
			}
		}
		#endregion
	}
}
namespace Autodesk.Gis.Map.FdoEnabler
{
	/// <summary>
	/// Implements .NET class for
	/// <see cref='AcMapFdoEnabler'/>
	/// </summary>
	[Wrapper("AcMapFdoEnabler")]
	public class FdoEnabler
	{
		#region Constructors

		/// <summary>
		/// Default constructor
		/// </summary>
		public FdoEnabler()
		{
		}
		#endregion
	}
}
