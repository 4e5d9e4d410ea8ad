/*
 * Wraps a native display-management map (an AcMapDMMap pointer) in a managed Map class and defines
 * the event-argument classes for style, scale and stylization notifications. Each Map member
 * follows the same path: GetImpObj turns the wrapper's UnmanagedObject into a typed native
 * pointer, the native method is called, status results go to Interop.Check, and GC.KeepAlive holds
 * the wrapper until the call has returned. Event accessors do no storing of their own. They look
 * up a CMgdDMMapEventImpl for the same native map and add or remove the handler there. Reverse
 * draw-order enumeration hands back a nested DrawOrderEnumerator that wraps a native iterator
 * pointer.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.DisplayManagement
{
	/// <summary>
	/// Immutable pair of a style and an erased flag; both fields are assigned once in the
	/// constructor and never changed, and item is stored without a null check, so Style can be
	/// null.
	/// </summary>
	public class StyleErasedEventArgs : EventArgs
	{
		/// <summary>
		/// The U1 marshalling on this parameter and on the Erased getter makes the bool cross the
		/// native boundary as a single byte rather than the default four-byte form.
		/// </summary>
		public StyleErasedEventArgs(Style item, [MarshalAs(UnmanagedType.U1)] bool erased)
		{
			m_bErased = erased;
			m_pStyle = item;
		}
		public bool Erased
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return m_bErased;
			}
		}
		public Style Style
		{
			get
			{
				return m_pStyle;
			}
		}
		private bool m_bErased;
		private Style m_pStyle;
	}
	/// <summary>
	/// Carries the map whose current scale changed plus both scale values; the constructor takes
	/// the map first and then old before new, an order that ScaleModifiedEventArgs does not share.
	/// </summary>
	public class CurrentScaleModifiedEventArgs : EventArgs
	{
		public CurrentScaleModifiedEventArgs(Map map, double oldScale, double newScale)
		{
			m_nNewScale = newScale;
			m_nOldScale = oldScale;
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		public double OldScale
		{
			get
			{
				return m_nOldScale;
			}
		}
		public double NewScale
		{
			get
			{
				return m_nNewScale;
			}
		}
		private double m_nNewScale;
		private double m_nOldScale;
		private Map m_pMap;
	}
	/// <summary>
	/// The isCopy flag is exposed through the Copy property, whose name differs from the
	/// constructor parameter.
	/// </summary>
	public class ScaleAddedEventArgs : EventArgs
	{
		public ScaleAddedEventArgs(double scale, [MarshalAs(UnmanagedType.U1)] bool isCopy)
		{
			m_nScale = scale;
			m_bIsCopy = isCopy;
		}
		public double Scale
		{
			get
			{
				return m_nScale;
			}
		}
		public bool Copy
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return m_bIsCopy;
			}
		}
		private double m_nScale;
		private bool m_bIsCopy;
	}
	/// <summary>
	/// Holds only the scale value that was erased, with no map reference.
	/// </summary>
	public class ScaleErasedEventArgs : EventArgs
	{
		public ScaleErasedEventArgs(double scale)
		{
			m_nScale = scale;
		}
		public double Scale
		{
			get
			{
				return m_nScale;
			}
		}
		private double m_nScale;
	}
	public class ScaleModifiedEventArgs : EventArgs
	{
		/// <summary>
		/// Arguments come as new then old, the reverse of CurrentScaleModifiedEventArgs and of
		/// Map.ModifyScaleThreshold(oldScale, newScale). Both are double, so swapped arguments
		/// compile silently. For example, passing (100, 500) meant as old 100 and new 500 yields
		/// OldScale 500 and NewScale 100.
		/// </summary>
		public ScaleModifiedEventArgs(double newScale, double oldScale)
		{
			m_nNewScale = newScale;
			m_nOldScale = oldScale;
		}
		public double OldScale
		{
			get
			{
				return m_nOldScale;
			}
		}
		public double NewScale
		{
			get
			{
				return m_nNewScale;
			}
		}
		private double m_nNewScale;
		private double m_nOldScale;
	}
	/// <summary>
	/// This and the five classes after it (update and dismiss stylization, each with begin, end and
	/// cancel) have identical shape and hold only the map. The class type alone tells a handler
	/// which phase it is seeing.
	/// </summary>
	public class UpdateStylizationBeginEventArgs : EventArgs
	{
		public UpdateStylizationBeginEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public class UpdateStylizationEndEventArgs : EventArgs
	{
		public UpdateStylizationEndEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public class UpdateStylizationCancelEventArgs : EventArgs
	{
		public UpdateStylizationCancelEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public class DismissStylizationBeginEventArgs : EventArgs
	{
		public DismissStylizationBeginEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public class DismissStylizationEndEventArgs : EventArgs
	{
		public DismissStylizationEndEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public class DismissStylizationCancelEventArgs : EventArgs
	{
		public DismissStylizationCancelEventArgs(Map map)
		{
			m_pMap = map;
		}
		public Map Map
		{
			get
			{
				return m_pMap;
			}
		}
		private Map m_pMap;
	}
	public sealed unsafe partial class Map : Group, IEnumerable
	{
		/// <summary>
		/// Reinterprets the wrapper's UnmanagedObject handle as the native map type without
		/// validating it. Every member below dereferences the result immediately.
		/// </summary>
		internal AcMapDMMap* GetImpObj()
		{
			IntPtr obj = UnmanagedObject;
			void* ptr = obj.ToPointer();
			// KeepAlive keeps the garbage collector from treating this wrapper as unreachable
			// while the raw pointer taken from it is still being returned to the caller.
			GC.KeepAlive(this);
			return (AcMapDMMap*)ptr;
		}
		/// <summary>
		/// Both the pointer and the autoDelete flag go straight to the base wrapper, which decides
		/// what happens to the native object when the wrapper goes away.
		/// </summary>
		internal Map(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}
		/// <summary>
		/// Static factory that only forwards to the internal constructor, so internal code can
		/// build a Map from a raw pointer through a method call.
		/// </summary>
		internal static Map Create(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		{
			return new Map(unmanagedObjPtr, autoDelete);
		}
		public bool Stylized
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				// The native result is stored in a local before KeepAlive so the wrapper stays
				// reachable until the native call has fully returned; the same order is used in
				// the getters below.
				bool result = GetImpObj()->isStylized();
				GC.KeepAlive(this);
				return result;
			}
		}
		public bool DrawOrderDefined
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = GetImpObj()->isDrawOrderDefined();
				GC.KeepAlive(this);
				return result;
			}
		}
		public void ActivateDrawOrder()
		{
			GetImpObj()->ActivateDrawOrder();
			GC.KeepAlive(this);
		}
		public sealed override IEnumerator GetReverseEnumerator()
		{
			// Asks the native map for a reverse iterator with both flags false, then wraps that
			// pointer in a DrawOrderEnumerator with autoDelete set to true.
			IntPtr obj = new IntPtr(GetImpObj()->GetReverseEnumerator(false, false));
			DrawOrderEnumerator result = new DrawOrderEnumerator(obj, true);
			GC.KeepAlive(this);
			return result;
		}
		public int ScaleThresholdCount
		{
			get
			{
				// The native count is narrowed to int by an unchecked cast.
				int result = (int)GetImpObj()->scaleThresholdCount();
				GC.KeepAlive(this);
				return result;
			}
		}
		public double CurrentScaleThreshold
		{
			get
			{
				double result = GetImpObj()->currentScaleThreshold();
				GC.KeepAlive(this);
				return result;
			}
		}
		public double GetCurrentScale()
		{
			double result = GetImpObj()->getCurrentScale();
			GC.KeepAlive(this);
			return result;
		}
		public void SetCurrentScale(double scale, [MarshalAs(UnmanagedType.U1)] bool regen)
		{
			// The native status code goes to Interop.Check instead of being returned, so the
			// method itself has no result.
			Interop.Check(GetImpObj()->setCurrentScale(scale, regen));
			GC.KeepAlive(this);
		}
		public void SetCurrentScaleThresholdIndex(int index)
		{
			// The int index is converted to ulong without a range check. A negative value wraps,
			// so -1 reaches native code as 18446744073709551615.
			Interop.Check(GetImpObj()->setCurrentScaleThresholdIndex((ulong)index));
			GC.KeepAlive(this);
		}
		/// <summary>
		/// AddScaleThreshold and CopyScaleThreshold have identical signatures of (newScale,
		/// sourceScale). Any difference between them lies entirely in the native methods they call.
		/// </summary>
		public void AddScaleThreshold(double newScale, double sourceScale)
		{
			Interop.Check(GetImpObj()->addScaleThreshold(newScale, sourceScale));
			GC.KeepAlive(this);
		}
		public void CopyScaleThreshold(double newScale, double sourceScale)
		{
			Interop.Check(GetImpObj()->copyScaleThreshold(newScale, sourceScale));
			GC.KeepAlive(this);
		}
		public void ModifyScaleThreshold(double oldScale, double newScale)
		{
			// Parameter order is old then new here, which is the opposite of the
			// ScaleModifiedEventArgs constructor.
			Interop.Check(GetImpObj()->modifyScaleThreshold(oldScale, newScale));
			GC.KeepAlive(this);
		}
		/// <summary>
		/// Overload resolution picks this index version for an int argument.
		/// RemoveScaleThreshold(5) removes the threshold at index 5, while
		/// RemoveScaleThreshold(5.0) calls the overload below and removes the threshold whose scale
		/// is 5.
		/// </summary>
		public void RemoveScaleThreshold(int index)
		{
			// Same unchecked int-to-ulong conversion as SetCurrentScaleThresholdIndex, so negative
			// indexes wrap to very large values.
			Interop.Check(GetImpObj()->removeScaleThreshold((ulong)index));
			GC.KeepAlive(this);
		}
		public void RemoveScaleThreshold(double scale)
		{
			Interop.Check(GetImpObj()->removeScaleThreshold(scale));
			GC.KeepAlive(this);
		}
		public double GetThresholdFor(double displayScale)
		{
			// Maps an arbitrary display scale to a threshold value through native code. No status
			// is checked, so whatever the native method returns is passed through unchanged.
			double result = GetImpObj()->getThresholdFor(displayScale);
			GC.KeepAlive(this);
			return result;
		}
		[return: MarshalAs(UnmanagedType.U1)]
		public bool IsLinkToFileEnabled(double scale)
		{
			bool result = GetImpObj()->isLinkToFileEnabled(scale);
			GC.KeepAlive(this);
			return result;
		}
		public void SetLinkToFileEnabled([MarshalAs(UnmanagedType.U1)] bool newValue, double scale)
		{
			// The flag comes before the scale it applies to, while the matching getter takes only
			// the scale.
			Interop.Check(GetImpObj()->setLinkToFileEnabled(newValue, scale));
			GC.KeepAlive(this);
		}
		public double GetLineTypeScale(double scale)
		{
			double result = GetImpObj()->getLinetypeScale(scale);
			GC.KeepAlive(this);
			return result;
		}
		public void SetLineTypeScale(double linetypeScale, double scale)
		{
			// The new linetype scale comes first and the scale threshold it applies to comes
			// second, mirroring SetLinkToFileEnabled.
			Interop.Check(GetImpObj()->setLinetypeScale(linetypeScale, scale));
			GC.KeepAlive(this);
		}
		public void SaveLinkedFile()
		{
			// Saves through the native save method with a null first argument and 0 second
			// argument, and routes the resulting status through Interop.Check.
			Interop.Check(GetImpObj()->save(null, 0));
			GC.KeepAlive(this);
		}
		public bool ThumbnailFraming
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = GetImpObj()->getThumbnailFraming();
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				// Unlike most setters in this class, the native result is not passed to
				// Interop.Check here.
				GetImpObj()->setThumbnailFraming(value);
				GC.KeepAlive(this);
			}
		}
		public void SetThumbnailDimensions(double height, double width)
		{
			// Height is passed before width.
			Interop.Check(GetImpObj()->setThumbnailDimensions(height, width));
			GC.KeepAlive(this);
		}
		public string TableStyle
		{
			get
			{
				// new string(char*) copies the null-terminated characters into a managed string,
				// so the returned value no longer depends on the native buffer afterwards.
				string result = new string(GetImpObj()->getTableStyle());
				GC.KeepAlive(this);
				return result;
			}
		}
		public void Requery()
		{
			Interop.Check(GetImpObj()->requery());
			GC.KeepAlive(this);
		}
		public int SuspendFixingDrawOrder()
		{
			// The native int is returned unchanged; this wrapper attaches no meaning to it.
			int result = GetImpObj()->suspendFixingDrawOrder();
			GC.KeepAlive(this);
			return result;
		}
		public int ResumeFixingDrawOrder([MarshalAs(UnmanagedType.U1)] bool fixDO)
		{
			// fixDO is marshalled as a one-byte bool, and the native int result is returned
			// unchanged.
			int result = GetImpObj()->resumeFixingDrawOrder(fixDO);
			GC.KeepAlive(this);
			return result;
		}
		public bool DrawOrderFixingSuspended
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = GetImpObj()->drawOrderFixingSuspended();
				GC.KeepAlive(this);
				return result;
			}
		}
		public DrawOrderModes DrawOrderMode
		{
			get
			{
				// The native int is cast to DrawOrderModes without validation, so an unrecognised
				// value becomes an undefined enum member rather than an error.
				int result = GetImpObj()->getDrawOrderMode();
				GC.KeepAlive(this);
				return (DrawOrderModes)result;
			}
			set
			{
				GetImpObj()->setDrawOrderMode((int)value);
			}
		}
		public void OnStyleModified(ObjectId styleId)
		{
			_ = styleId.OldId;
			GC.KeepAlive(this);
		}
		public event ItemAppendedEventHandler ItemAppended
		{
			add
			{
				// Every event in this class uses this pattern. The event object is found through
				// the native map pointer, and if the lookup returns null, the handler is silently
				// not attached or detached, with no exception.
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemAppended += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemAppended -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event ItemErasedEventHandler ItemErased
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemErased += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemErased -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event ItemModifiedEventHandler ItemModified
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemModified += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ItemModified -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleReferenceAppendedEventHandler StyleReferenceAppended
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceAppended += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceAppended -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleReferenceErasedEventHandler StyleReferenceErased
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceErased += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceErased -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleReferenceModifiedEventHandler StyleReferenceModified
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceModified += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleReferenceModified -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleAppendedEventHandler StyleAppended
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleAppended += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleAppended -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleErasedEventHandler StyleErased
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleErased += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleErased -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event StyleModifiedEventHandler StyleModified
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleModified += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.StyleModified -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event CurrentScaleModifiedEventHandler CurrentScaleModified
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.CurrentScaleModified += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.CurrentScaleModified -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event ScaleAddedEventHandler ScaleAdded
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleAdded += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleAdded -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event ScaleErasedEventHandler ScaleErased
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleErased += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleErased -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event ScaleModifiedEventHandler ScaleModified
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleModified += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.ScaleModified -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event UpdateStylizationBeginEventHandler UpdateStylizationBegin
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationBegin += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationBegin -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event UpdateStylizationEndEventHandler UpdateStylizationEnd
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationEnd += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationEnd -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event UpdateStylizationCancelEventHandler UpdateStylizationCancel
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationCancel += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.UpdateStylizationCancel -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event DismissStylizationBeginEventHandler DismissStylizationBegin
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationBegin += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationBegin -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event DismissStylizationEndEventHandler DismissStylizationEnd
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationEnd += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationEnd -= value;
				}
				GC.KeepAlive(this);
			}
		}
		public event DismissStylizationCancelEventHandler DismissStylizationCancel
		{
			add
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationCancel += value;
				}
				GC.KeepAlive(this);
			}
			remove
			{
				CMgdDMMapEventImpl eventImpl = CMgdDMMapEventImpl.GetEventImpl(GetImpObj());
				if (eventImpl != null)
				{
					eventImpl.DismissStylizationCancel -= value;
				}
				GC.KeepAlive(this);
			}
		}
		/// <summary>
		/// Static method that uses no Map instance. It takes native pointers from the id collection
		/// and the id mapping and asks the mapping to deep-clone the listed objects.
		/// </summary>
		public static void DeepCloneObjects(ref IdMapping mapping, ObjectIdCollection existingIdArray)
		{
			// Neither argument is checked for null before its native pointer is taken.
			NativeObjectIdArray* impObj = (NativeObjectIdArray*)existingIdArray.UnmanagedObject.ToPointer();
			AcDbIdMapping* impObj2 = (AcDbIdMapping*)mapping.UnmanagedObject.ToPointer();
			// The native status from the clone call is routed through Interop.Check, so a failed
			// clone is not returned as a value.
			Interop.Check(impObj2->DeepCloneObjects(impObj));
			GC.KeepAlive(existingIdArray);
		}
		internal sealed partial class DrawOrderEnumerator : DisposableWrapper, IEnumerator
		{
			/// <summary>
			/// Same pattern as Map.GetImpObj, reinterpreting the handle as the native
			/// all-draw-order-items iterator type.
			/// </summary>
			internal AcMapDMAllDrawOrderItemsIterator* GetImpObj()
			{
				IntPtr obj = UnmanagedObject;
				void* ptr = obj.ToPointer();
				GC.KeepAlive(this);
				return (AcMapDMAllDrawOrderItemsIterator*)ptr;
			}
			private bool m_bBeforeFirst = true;
			protected internal DrawOrderEnumerator(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
				: base(unmanagedObjPtr, autoDelete)
			{
			}
		}
	}
}
