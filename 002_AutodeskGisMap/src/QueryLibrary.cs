using System;
using System.Security.Permissions;

using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Utilities;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.Gis.Map
{
namespace Query
{
	///<summary>Event arguments for the QueryCategoryAdded event.</summary>
	public class QueryCategoryAddedEventArgs : System.EventArgs
	{
		private QueryCategory m_pQryCat;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="queryCategory">The query category added.</param>
		public QueryCategoryAddedEventArgs(QueryCategory queryCategory) 
		{ 
			m_pQryCat = queryCategory;
		}

		///<summary>
		///The query category added.
		///</summary>
		public QueryCategory QueryCategory
		{
			get {return m_pQryCat;}
		}
	}

	///<summary>Event arguments for the QueryCategoryRenamed event.</summary>
	public class QueryCategoryRenamedEventArgs : System.EventArgs
	{
		private QueryCategory m_pQryCat;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="queryCategory">The query category renamed.</param>
		public QueryCategoryRenamedEventArgs(QueryCategory queryCategory) 
		{ 
			m_pQryCat = queryCategory;
		}

		///<summary>
		///The query category renamed.
		///</summary>
		public QueryCategory QueryCategory
		{
			get {return m_pQryCat;}
		}
	}

	///<summary>Event arguments for the QueryCategoryDeleted event.</summary>
	public class QueryCategoryDeletedEventArgs : System.EventArgs
	{
		/// <summary>
		/// Only the id and name are carried, not a QueryCategory object.
		/// </summary>
		private MapId		m_oId;
		private string		m_psName;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="objId">Id of the deleted query category.</param>
		///<param name="name">Name of the deleted query category.</param>
		public QueryCategoryDeletedEventArgs(MapId objId, string name) 
		{ 
			this.m_oId = objId;
			this.m_psName = name;
		}

		///<summary>
		///Id of the deleted query category.
		///</summary>
		public MapId Id
		{
			get {return m_oId;}
		}

		///<summary>
		///Name of the deleted query category.
		///</summary>
		public string Name
		{
			get {return m_psName;}
		}
	}


	///<summary>Event arguments for the QueryDeleted event.</summary>
	public class QueryDeletedEventArgs : System.EventArgs
	{
		/// <summary>
		/// Only the id and name are carried, not a QueryAttribute object.
		/// </summary>
		private MapId		m_oId;
		private string		m_psName;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="objId">Id of the query deleted.</param>
		///<param name="name">Name of the query deleted.</param>
		public QueryDeletedEventArgs(MapId objId, string name) 
		{ 
			this.m_oId = objId;
			this.m_psName = name;
		}

		///<summary>
		///Id of the query deleted.
		///</summary>
		public MapId Id
		{
			get {return m_oId;}
		}

		///<summary>
		///Name of the query deleted.
		///</summary>
		public string Name
		{
			get {return m_psName;}
		}
	}

	///<summary>Event arguments for the QueryAdded event.</summary>
	public class QueryAddedEventArgs : System.EventArgs
	{
		private QueryAttribute m_pQryAtt;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="queryAttribute">Query attribute added.</param>
		public QueryAddedEventArgs(QueryAttribute queryAttribute) 
		{ 
			m_pQryAtt = queryAttribute;
		}

		///<summary>
		///Query attribute added.
		///</summary>
		public QueryAttribute QueryAttribute
		{
			get {return m_pQryAtt;}
		}
	}

	///<summary>Event arguments for the QueryModified event.</summary>
	public class QueryModifiedEventArgs : System.EventArgs
	{
		private QueryAttribute m_pQryAtt;

		///<summary>
		///Constructor.
		///</summary>
		///<param name="queryAttribute">Query attribute modified.</param>
		public QueryModifiedEventArgs(QueryAttribute queryAttribute) 
		{ 
			m_pQryAtt = queryAttribute;
		}

		///<summary>
		///Query attribute modified.
		///</summary>
		public QueryAttribute QueryAttribute
		{
			get {return m_pQryAtt;}
		}
	}

	///<summary>Event arguments for the QueryRenamed event.</summary>
	public class QueryRenamedEventArgs : System.EventArgs
	{
		private QueryAttribute m_pQryAtt;
		

		///<summary>
		///Constructor.
		///</summary>
		///<param name="queryAttribute">Query attribute renamed.</param>
		public QueryRenamedEventArgs(QueryAttribute queryAttribute) 
		{ 
			m_pQryAtt = queryAttribute;
		
		}

		
		///<summary>
		///Query attribute renamed.
		///</summary>
		public QueryAttribute QueryAttribute
		{
			get {return m_pQryAtt;}
		}

	}

	[WrapperAttribute("AcMapQueryLibrary")]
	public partial class QueryLibrary : DisposableWrapper
	{
        /// <summary>
        /// One delegate field per event kind. A null field means no native reactor is registered
        /// for that kind.
        /// </summary>
        private QueryCategoryAddedEventHandler	m_QueryCategoryAdded;
        private QueryCategoryDeletedEventHandler	m_QueryCategoryDeleted;
        private QueryCategoryRenamedEventHandler	m_QueryCategoryRenamed;
		private QueryRenamedEventHandler	m_QueryRenamed;
		private QueryAddedEventHandler		m_QueryAdded;
		private QueryDeletedEventHandler	m_QueryDeleted;
        private QueryModifiedEventHandler	m_QueryModified;
		/// <summary>
		/// Stays null until the first handler of any kind is added.
		/// </summary>
		unsafe private CQueryLibraryReactorImpl* m_QueryLibraryReactor;

		internal unsafe QueryLibrary(IntPtr unmanagedObjPtr, bool autoDelete) : base(unmanagedObjPtr, autoDelete)
		{
			m_QueryLibraryReactor = null;
		}

		/// <summary>
		/// Runs on the Dispose(true) path; the IsDisposed check keeps a repeated Dispose from
		/// cleaning up twice.
		/// </summary>
		private void DisposeManaged()
		{
			if (IsDisposed == false)
				DisposeInternal(true);
		}

		// Unmanaged/Native object clean up when garbage collector calls Destructor.
		private void DisposeUnmanaged()
		{
			DisposeInternal(false);
		}

		/// <summary>
		/// GC.KeepAlive keeps the wrapper alive until the native pointer has been read.
		/// </summary>
		internal unsafe AcMapQueryLibrary* GetImpObj()
		{
			IntPtr impObj = this.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapQueryLibrary*)p;
		}

		/// <summary>
		/// Overridden to do nothing, so disposing this wrapper never deletes the native query
		/// library.
		/// </summary>
		protected override void DeleteUnmanagedObject()
		{
			// do nothing
		}

		///<summary>QueryCategoryAdded Event handler.</summary>
		public event QueryCategoryAddedEventHandler QueryCategoryAdded
		{
			add
			{
				// The first handler for this kind registers the native reactor. Later handlers are
				// only added to the delegate list.
				if (m_QueryCategoryAdded == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryCategoryAdded);

				m_QueryCategoryAdded = (QueryCategoryAddedEventHandler)System.Delegate.Combine(m_QueryCategoryAdded, value);
				GC.KeepAlive(this);
			}
			remove
			{
				// Delegate.Remove returns null after the last handler is removed; only then is the
				// reactor released for this kind.
				System.Delegate d = System.Delegate.Remove(m_QueryCategoryAdded, value);
				m_QueryCategoryAdded = (QueryCategoryAddedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryCategoryAdded);
			}
		}
		
		///<summary>QueryCategoryDeleted Event handler.</summary>
		public event QueryCategoryDeletedEventHandler QueryCategoryDeleted
		{
			add
			{
				if (m_QueryCategoryDeleted == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryCategoryDeleted);

				m_QueryCategoryDeleted = (QueryCategoryDeletedEventHandler)System.Delegate.Combine(m_QueryCategoryDeleted, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryCategoryDeleted, value);
				m_QueryCategoryDeleted = (QueryCategoryDeletedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryCategoryDeleted);
			}
		}
		
		///<summary>QueryCategoryRenamed Event handler.</summary>
		public event QueryCategoryRenamedEventHandler QueryCategoryRenamed
		{
			add
			{
				if (m_QueryCategoryRenamed == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryCategoryRenamed);

				m_QueryCategoryRenamed = (QueryCategoryRenamedEventHandler)System.Delegate.Combine(m_QueryCategoryRenamed, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryCategoryRenamed, value);
				m_QueryCategoryRenamed = (QueryCategoryRenamedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryCategoryRenamed);
			}
		}
		
		///<summary>QueryAdded Event handler.</summary>
		public event QueryAddedEventHandler QueryAdded
		{
			add
			{
				if (m_QueryAdded == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryAdded);

				m_QueryAdded = (QueryAddedEventHandler)System.Delegate.Combine(m_QueryAdded, value);

				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryAdded, value);
				m_QueryAdded = (QueryAddedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryAdded);
			}
		}
		
		///<summary>QueryDeleted Event handler.</summary>
		public event QueryDeletedEventHandler QueryDeleted
		{
			add
			{
				if (m_QueryDeleted == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryDeleted);

				m_QueryDeleted = (QueryDeletedEventHandler)System.Delegate.Combine(m_QueryDeleted, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryDeleted, value);
				m_QueryDeleted = (QueryDeletedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryDeleted);
			}
		}
		
		///<summary>QueryRenamed Event handler.</summary>
		public event QueryRenamedEventHandler QueryRenamed
		{
			add
			{
				if (m_QueryRenamed == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryRenamed);

				m_QueryRenamed = (QueryRenamedEventHandler)System.Delegate.Combine(m_QueryRenamed, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryRenamed, value);
				m_QueryRenamed = (QueryRenamedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryRenamed);
			}
		}
		
		///<summary>QueryModified Event handler.</summary>
		public event QueryModifiedEventHandler QueryModified
		{
			add
			{
				if (m_QueryModified == null)
					this.QueryLibraryReactorAddRef(CQueryLibraryEvents.kQueryModified);

				m_QueryModified = (QueryModifiedEventHandler)System.Delegate.Combine(m_QueryModified, value);
				GC.KeepAlive(this);
			}
			 remove
			{
				System.Delegate d = System.Delegate.Remove(m_QueryModified, value);
				m_QueryModified = (QueryModifiedEventHandler)d;
				if (d == null)
					this.QueryLibraryReactorRelease(CQueryLibraryEvents.kQueryModified);
			}
		}
		
		///<summary>
		///The event that signals us that a query category was added.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryCategoryAdded(QueryCategoryAddedEventArgs e)
		{
			// Handlers run in the order they were added. There is no veto here, so an exception
			// from one handler stops the rest.
			if (m_QueryCategoryAdded != null)
				m_QueryCategoryAdded(this, e);
		}

		///<summary>
		///The event that signals us that a query category was deleted.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryCategoryDeleted(QueryCategoryDeletedEventArgs e)
		{
			if (m_QueryCategoryDeleted != null)
				m_QueryCategoryDeleted(this, e);
		}

		///<summary>
		///The event that signals us that a query category was renamed.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryCategoryRenamed(QueryCategoryRenamedEventArgs e)
		{
			if (m_QueryCategoryRenamed != null)
				m_QueryCategoryRenamed(this, e);
		}

		///<summary>
		///The event that signals us that a query attribute was added.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryAdded(QueryAddedEventArgs e)
		{
			if (m_QueryAdded != null)
				m_QueryAdded(this, e);
		}

		///<summary>
		///The event that signals us that a query attribute was modified.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryModified(QueryModifiedEventArgs e)
		{
			if (m_QueryModified != null)
				m_QueryModified(this, e);
		}

		///<summary>
		///The event that signals us that a query attribute was deleted.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryDeleted(QueryDeletedEventArgs e)
		{
			if (m_QueryDeleted != null)
				m_QueryDeleted(this, e);
		}

		///<summary>
		///The event that signals us that a query attribute was renamed.
		///</summary>
		///<param name="e">Inherited</param>
		internal void FireQueryRenamed(QueryRenamedEventArgs e)
		{
			if (m_QueryRenamed != null)
				m_QueryRenamed(this, e);
		}

		/// <summary>
		/// The finally makes sure base disposal runs even if the internal cleanup throws, on both
		/// the Dispose and the finalizer paths.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				try
				{
					DisposeManaged();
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
					DisposeUnmanaged();
				}
				finally
				{
					base.Dispose(false);
				}
			}
		}
	}
}
}
