// Stand-in for the native GIS engine: feature classification.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

/// <summary>
/// Imitates the engine's classification calls by keeping values in EngineStore's per-address state:
/// the getters read strings, flags and ranges stored on a block, with strings returned as wide
/// strings that the block owns. The setters store under the same keys. PutDefaultValue keeps only
/// the variant's address, not its contents. Remove does nothing, and every other call does no work
/// and returns zero or false.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapClassificationManager { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjClass
{
	internal enum EErrCode {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjClassDefinition { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjClassProperty { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CObjClassReactorImpl { }
internal unsafe partial class Module1
{
	internal static void AcMapClassificationManager_Remove(nint a0) { }
	internal static int ClassificationManager_Audit(AcMapClassificationManager* a0, NativeObjectIdArray* a1, NativeObjectIdArray* a2, NativeObjectIdArray* a3, NativeObjectIdArray* a4, bool a5, bool a6) => default;
	internal static bool ClassificationManager_CanCurrentUserAlterSchema(AcMapClassificationManager* a0) => default;
	internal static int ClassificationManager_ClearAllTags(AcMapClassificationManager* a0, NativeObjectIdArray* a1, NativeObjectIdArray* a2) => default;
	internal static int ClassificationManager_DetachCurrentFeatureDefinitionFile(AcMapClassificationManager* a0) => default;
	internal static bool ClassificationManager_GetClassifiedEntities(AcMapClassificationManager* a0, NativeObjectIdArray* a1) => default;
	internal static bool ClassificationManager_GetUnclassifiedEntities(AcMapClassificationManager* a0, NativeObjectIdArray* a1) => default;
	internal static bool ClassificationManager_GetUndefinedEntities(AcMapClassificationManager* a0, NativeObjectIdArray* a1) => default;
	internal static int ClassificationManager_ReloadCurrentFeatureDefinitionFile(AcMapClassificationManager* a0) => default;
	internal static int ClassificationManager_SaveCurrentFeatureDefinitionFile(AcMapClassificationManager* a0) => default;
	internal static int ClassificationManager_Unclassify(AcMapClassificationManager* a0, NativeObjectIdArray* a1, NativeObjectIdArray* a2) => default;
	internal static int FeatureClassDefinition_AddProperty(AcMapObjClassDefinition* a0, AcMapObjClassProperty* a1) => default;
	internal static char* FeatureClassDefinition_GetFeatureDefinitionFile(AcMapObjClassDefinition* a0) => EngineStore.Str(a0, "FeatureDefinitionFile");
	internal static char* FeatureClassDefinition_GetName(AcMapObjClassDefinition* a0) => EngineStore.Str(a0, "Name");
	internal static int FeatureClassDefinition_GetProperties(AcMapObjClassDefinition* a0, NativePropertyCollection* a1) => default;
	internal static int FeatureClassDefinition_PutLinkedDataMovedToFdo(AcMapObjClassDefinition* a0, bool a1) => EngineStore.Set(a0, "LinkedDataMovedToFdo", a1);
	internal static int FeatureClassDefinition_PutVisibleInWorkspace(AcMapObjClassDefinition* a0, bool a1) => EngineStore.Set(a0, "VisibleInWorkspace", a1);
	internal static char* FeatureClassProperty_GetName(AcMapObjClassProperty* a0) => EngineStore.Str(a0, "Name");
	internal static char* FeatureClassProperty_GetRange(AcMapObjClassProperty* a0) => EngineStore.Str(a0, "Range");
	internal static bool FeatureClassProperty_GetReadOnly(AcMapObjClassProperty* a0) => EngineStore.Get<bool>(a0, "ReadOnly");
	internal static bool FeatureClassProperty_GetVisible(AcMapObjClassProperty* a0) => EngineStore.Get<bool>(a0, "Visible");
	internal static bool FeatureClassProperty_IsInRange(AcMapObjClassProperty* a0, tagVARIANT* a1) => default;
	internal static AcMapObjClass.EErrCode FeatureClassProperty_PutDefaultValue(AcMapObjClassProperty* a0, tagVARIANT* a1) => (AcMapObjClass.EErrCode)EngineStore.Set(a0, "DefaultValue", (IntPtr)a1);
	internal static int FeatureClassProperty_PutReadOnly(AcMapObjClassProperty* a0, bool a1) => EngineStore.Set(a0, "ReadOnly", a1);
	internal static int FeatureClassProperty_PutVisible(AcMapObjClassProperty* a0, bool a1) => EngineStore.Set(a0, "Visible", a1);
}
