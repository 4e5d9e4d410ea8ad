/*
 * Exposes a project's option settings as typed properties, each forwarding to the ProjectModel in
 * m_pPrj under a fixed string key. Nothing is cached, so every get reads the model again and every
 * set writes through at once. Boolean options are stored as integers: set writes
 * Convert.ToInt32(value), which is 1 or 0, and get returns true for any nonzero value. Enum
 * options are cast to and from int, the two color options go through the model's string indexer,
 * and one count passes its int unchanged. Each accessor ends with GC.KeepAlive(this), so the
 * wrapper stays reachable until the model call has returned.
 */
using Autodesk.Gis.Map.Project;
using System;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Project
{
	/// <summary>
	/// Instances come only from the internal constructor, which supplies a model to forward to. No
	/// property validates a value before handing it on.
	/// </summary>
	public sealed class ProjectOptions
	{
		/// <summary>
		/// The model that every option reads and writes on each access. This class holds no copy of
		/// any option value.
		/// </summary>
		private ProjectModel m_pPrj;

		/// <summary>
		/// The key is "RestoreLastActiveDwgsOnStartup", not the property name, so renaming the
		/// property must leave the string alone.
		/// </summary>
		public bool RestoreLastActiveOnStartup
		{
			// U1 marshals the bool as a single byte when it crosses into native code.
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				// A stored 1 reads as true and a stored 0 as false. A stored 2 also reads as true,
				// but setting that value back writes 1, so the original integer is not kept.
				bool result = pPrj.get_IntOptionValue("RestoreLastActiveDwgsOnStartup") != 0;
				// Keeps this wrapper reachable until after the model call, so it cannot be
				// collected while the call is still running.
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				// Convert.ToInt32 maps true to 1 and false to 0; these are the only two integers a
				// boolean setter here writes.
				m_pPrj.set_IntOptionValue("RestoreLastActiveDwgsOnStartup", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool ActivateDwgsOnAttach
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("ActivateDwgsOnAttach") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("ActivateDwgsOnAttach", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool AdjustSizesAndScalesForChangesInUnits
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("AdjustSizesAndScalesForChangesInUnits") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("AdjustSizesAndScalesForChangesInUnits", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool AdjustRotationsForMapDistortions
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("AdjustRotationsForMapDistortions") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("AdjustRotationsForMapDistortions", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool AdjustSizesAndScalesForMapDistortions
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("AdjustSizesAndScalesForMapDistortions") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("AdjustSizesAndScalesForMapDistortions", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool AdjustElevations
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("AdjustElevations") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("AdjustElevations", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool AdjustZeroRotationObjects
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("AdjustZeroRotationObjects") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("AdjustZeroRotationObjects", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The count passes through as a raw int in both directions, so zero, negative or very
		/// large values reach the model unchecked. The key spells SQL in capitals, unlike the
		/// property name, and must keep that spelling.
		/// </summary>
		public int NoOfSqlConditionsInHistory
		{
			get
			{
				int intOptionValue = m_pPrj.get_IntOptionValue("NoOfSQLConditionsInHistory");
				GC.KeepAlive(this);
				return intOptionValue;
			}
			set
			{
				m_pPrj.set_IntOptionValue("NoOfSQLConditionsInHistory", value);
				GC.KeepAlive(this);
			}
		}

		public bool ReconnectDbOnWSOpen
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("ReconnectDbOnWSOpen") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("ReconnectDbOnWSOpen", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool CaseSensitiveMatch
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("CaseSensitiveMatch") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("CaseSensitiveMatch", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool SaveCurrQueryInSession
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("SaveCurrQueryInSession") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("SaveCurrQueryInSession", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool MkSelSetWithQryObj
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("MkSelSetWithQryObj") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("MkSelSetWithQryObj", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The enum is cast to and from int with no range check. An integer in the model that names
		/// no DefaultJoinOperator member comes back as that bare numeric value, and any cast
		/// integer is written as is.
		/// </summary>
		public DefaultJoinOperator DefaultJoinOperator
		{
			get
			{
				int intOptionValue = m_pPrj.get_IntOptionValue("DefaultJoinOperator");
				GC.KeepAlive(this);
				return (DefaultJoinOperator)intOptionValue;
			}
			set
			{
				m_pPrj.set_IntOptionValue("DefaultJoinOperator", (int)value);
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Colors are kept as strings through the model's indexer rather than as integers. The
		/// value, null included, is handed to the model unchanged.
		/// </summary>
		public string ColorForAdd
		{
			get
			{
				string result = m_pPrj["ColorForAdd"];
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				m_pPrj["ColorForAdd"] = value;
				GC.KeepAlive(this);
			}
		}

		public string ColorForRemove
		{
			get
			{
				string result = m_pPrj["ColorForRemove"];
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				m_pPrj["ColorForRemove"] = value;
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// BlockLocnForQuery and TextLocnForQuery share the LocationForQuery enum but use separate
		/// keys, so blocks and text hold independent settings.
		/// </summary>
		public LocationForQuery BlockLocnForQuery
		{
			get
			{
				int intOptionValue = m_pPrj.get_IntOptionValue("BlockLocnForQuery");
				GC.KeepAlive(this);
				return (LocationForQuery)intOptionValue;
			}
			set
			{
				m_pPrj.set_IntOptionValue("BlockLocnForQuery", (int)value);
				GC.KeepAlive(this);
			}
		}

		public LocationForQuery TextLocnForQuery
		{
			get
			{
				int intOptionValue = m_pPrj.get_IntOptionValue("TextLocnForQuery");
				GC.KeepAlive(this);
				return (LocationForQuery)intOptionValue;
			}
			set
			{
				m_pPrj.set_IntOptionValue("TextLocnForQuery", (int)value);
				GC.KeepAlive(this);
			}
		}

		public bool ReferenceBoundaryForAreaLocation
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("ReferenceBoundaryForAreaLocation") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("ReferenceBoundaryForAreaLocation", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool ShowBlockAsInsPt
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("ShowBlockAsInsPt") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("ShowBlockAsInsPt", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The key is "CreateAssociativeHatchObjects", which is longer than the property name; a
		/// search by property name will not find it.
		/// </summary>
		public bool CreateAssociativeHatch
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("CreateAssociativeHatchObjects") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("CreateAssociativeHatchObjects", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The key is "ShowImageAsBoundary", which differs from the property name. Anything that
		/// reads the option directly from the model must use this key.
		/// </summary>
		public bool ShowPreviewImageAsBoundaryOnly
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("ShowImageAsBoundary") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("ShowImageAsBoundary", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool IncludeAllObjectsInGroups
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("IncludeAllObjectsInGroups") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("IncludeAllObjectsInGroups", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Uses the same unchecked int cast as the other enum options, here against
		/// PreviewDefinition.
		/// </summary>
		public PreviewDefinition PreviewDefinitionsFrom
		{
			get
			{
				int intOptionValue = m_pPrj.get_IntOptionValue("PreviewDefinitionsFrom");
				GC.KeepAlive(this);
				return (PreviewDefinition)intOptionValue;
			}
			set
			{
				m_pPrj.set_IntOptionValue("PreviewDefinitionsFrom", (int)value);
				GC.KeepAlive(this);
			}
		}

		public bool DontAddObjectsToSaveSet
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("DontAddObjectsToSaveSet") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("DontAddObjectsToSaveSet", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool MarkObjectsForEditingWithoutPrompting
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("MarkObjectsForEditingWithoutPrompting") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("MarkObjectsForEditingWithoutPrompting", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool RedefineBlockDefinitions
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("RedefineBlockDefinitions") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("RedefineBlockDefinitions", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool RedefineLayerDefinitions
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("RedefineLayerDefinitions") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("RedefineLayerDefinitions", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool RedefineTextStyleDefinitions
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("RedefineTextStyleDefinitions") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("RedefineTextStyleDefinitions", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool RemoveUnusedGroups
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("RemoveUnusedGroups") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("RemoveUnusedGroups", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool EraseSavedBackObjects
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("EraseSavedBackObjects") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("EraseSavedBackObjects", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool RemoveLockAfterSave
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("RemoveLockAfterSave") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("RemoveLockAfterSave", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool CreateHistoryFileOfChanges
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("CreateHistoryFileOfChanges") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("CreateHistoryFileOfChanges", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		public bool CreateBackupFileOfSourceDwg
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				ProjectModel pPrj = m_pPrj;
				bool result = pPrj.get_IntOptionValue("CreateBackupFileOfSourceDwg") != 0;
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				m_pPrj.set_IntOptionValue("CreateBackupFileOfSourceDwg", Convert.ToInt32(value));
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// Stores the given model reference. This class never creates or releases a model itself.
		/// </summary>
		internal ProjectOptions(ProjectModel project)
		{
			m_pPrj = project;
		}

		/// <summary>
		/// Leaves m_pPrj null, so an instance built this way has no model to forward to. Only the
		/// internal constructor makes the properties usable.
		/// </summary>
		private ProjectOptions()
		{
		}
	}
}
