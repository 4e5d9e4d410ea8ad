/*
 * Delegate types for feature class definition events and definition file events, plus an
 * error-code enumeration for feature classes tagged with the native name it wraps.
 */
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Classification;

public delegate void FeatureClassDefinitionCreatedEventHandler(object sender, FeatureClassDefinitionCreatedEventArgs e);
public delegate void FeatureClassDefinitionDeletedEventHandler(object sender, FeatureClassDefinitionDeletedEventArgs e);
public delegate void FeatureClassDefinitionModifiedEventHandler(object sender, FeatureClassDefinitionModifiedEventArgs e);
public delegate void FeatureClassDefinitionRenamedEventHandler(object sender, FeatureClassDefinitionRenamedEventArgs e);

/// <summary>
/// Codes start at 0x1 with OK, so zero, the default value of an unset variable of this type,
/// matches no named member and means neither success nor any listed failure.
/// </summary>
[Wrapper("AcMapObjClass::EErrCode")]
public enum FeatureClassErrorCode
{
	OK = 0x1,
	Failed = 0x2,
	FileAlreadyExists = 0x3,
	FileNotFound = 0x4,
	FileNameInvalid = 0x5,
	NoSchemaFileAttached = 0x6,
	SchemaFileAttachedAndFound = 0x7,
	SchemaFileAttachedButNotFound = 0x8,
	OutOfRange = 0x9,
	MissingProperty = 0xA,
	ClassNotFound = 0xB,
	BaseClassNotFound = 0xC,
	ClassAlreadyExists = 0xD,
	ClassNameInvalid = 0xE,
	ClassNameTooLong = 0xF,
	BaseClassOnly = 0x10,
	UnsupportedEntityType = 0x11,
	RXClassNotFound = 0x12,
	AlreadyClassified = 0x13,
	AlreadyUnclassified = 0x14,
	EntityNotClassified = 0x15,
	PropertyNotFound = 0x16,
	PropertyAlreadyExists = 0x17,
	FailedSavingSchema = 0x18,
	InvalidType = 0x19,
	ClassUnsupportedCreateType = 0x1A,
	ProductUnsupportedCreateType = 0x1B,
	NoUserPrivilegeToAlterSchema = 0x1C,
	ClassNotFromCurrentSchema = 0x1D,
	PropertyReadOnly = 0x1E
}

/// <summary>
/// These handlers cover attaching and modifying the feature definition file, separate from the
/// per-class definition events declared above.
/// </summary>
public delegate void FeatureDefinitionFileAttachedEventHandler(object sender, FeatureDefinitionFileAttachedEventArgs e);
public delegate void FeatureDefinitionFileModifiedEventHandler(object sender, FeatureDefinitionFileModifiedEventArgs e);
