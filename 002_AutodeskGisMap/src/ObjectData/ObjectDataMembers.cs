/*
 * Builds the native object-data values and containers. The MapValue and FieldDefinition
 * constructors allocate a native object and then write each setting into it by property name.
 * FieldDefinitions adds columns and passes the native status through a check, and Records walks
 * table records with a native iterator. A FieldDefinition made from a default value takes its
 * column type from that MapValue, so the value must be fully built first.
 */
using System;
using System.Globalization;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class MapValue
	{
		/// <summary>
		/// Every value gets its Type and a String written with the invariant culture, so 1.5
		/// becomes "1.5" under any locale. An int or double also fills Int16, Int32 and Double,
		/// while a Point3d fills only Point.
		/// </summary>
		MapValue(object v, DataType type) : base((IntPtr)Module1.NewObject<AcMapValue>(), true)
		{
			Module1.SetValue(GetImpObj(), "Type", type);
			Module1.SetValue(GetImpObj(), "String", Convert.ToString(v, CultureInfo.InvariantCulture));
			// The (int) cast drops the fraction, and the short cast wraps unchecked: 70000.0 gives
			// Int32 70000 but Int16 4464.
			if (v is int || v is double) { double d = Convert.ToDouble(v); Module1.SetValue(GetImpObj(), "Int16", unchecked((short)(int)d)); Module1.SetValue(GetImpObj(), "Int32", (int)d); Module1.SetValue(GetImpObj(), "Double", d); }
			if (v is Point3d p) Module1.SetValue(GetImpObj(), "Point", p);
		}
		public MapValue(string value) : this(value, DataType.Character) { }
		public MapValue(double value) : this(value, DataType.Real) { }
		public MapValue(int value) : this(value, DataType.Integer) { }
		public MapValue(Point3d value) : this(value, DataType.Point) { }
	}
}
namespace Autodesk.Gis.Map.ObjectData
{
	public sealed unsafe partial class FieldDefinition
	{
		FieldDefinition() : base((IntPtr)Module1.NewObject<AcMapODColumnDefinition>(), true) { }
		/// <summary>
		/// The column type is read back from the default value's native Type, so new MapValue(3)
		/// yields an Integer column.
		/// </summary>
		public FieldDefinition(string name, string description, MapValue defaultValue) : this() { Module1.SetValue(GetImpObj(), "Name", name); Module1.SetValue(GetImpObj(), "Description", description); Module1.SetValue(GetImpObj(), "DefaultValue", defaultValue.UnmanagedObject); Module1.SetValue(GetImpObj(), "Type", Module1.GetValue<DataType>(defaultValue.GetImpObj(), "Type")); }
		public FieldDefinition(string name, DataType type, string description) : this() { Module1.SetValue(GetImpObj(), "Name", name); Module1.SetValue(GetImpObj(), "Description", description); Module1.SetValue(GetImpObj(), "Type", type); }
		public FieldDefinition(FieldDefinition other) : base((IntPtr)Module1.CopyObject(other.GetImpObj()), true) { }
	}
	public sealed unsafe partial class FieldDefinitions
	{
		public FieldDefinitions() : base((IntPtr)Module1.NewObject<AcMapODTableDefinition>(), true) { }
		public FieldDefinitions(FieldDefinitions other) : base((IntPtr)Module1.DeepCopy(other.GetImpObj()), true) { }
		void AddColumn(FieldDefinition def, int position) => Interop.CheckMapError(Module1.ODAddColumn(GetImpObj(), def.GetImpObj(), position));
	}
	public sealed unsafe partial class Record
	{
		Record() : base((IntPtr)Module1.NewObject<AcMapODTableRecord>(), true) { }
		Record(Record other) : base((IntPtr)Module1.CopyObject(other.GetImpObj()), true) { }
	}
	public sealed unsafe partial class Records
	{
		/// <summary>
		/// Rewind already performs the first advance and returns its result, so calling Next right
		/// after Rewind skips the first record.
		/// </summary>
		public bool Rewind() { Module1.IterReset(GetImpObj()); return Module1.IterNext(GetImpObj()); }
		public bool Next() => Module1.IterNext(GetImpObj());
		public Record Record => (Record)Module1.IterCurrent(GetImpObj());
	}
}
