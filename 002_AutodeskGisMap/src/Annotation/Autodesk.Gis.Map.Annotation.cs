/*
 * Enumerations for annotation expression fields and insert precedence, each tagged with the native
 * enumeration name it wraps.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Annotation;

[Wrapper("AcMapAnnotationManager::eAnnotationExpressionFields")]
[Flags]
public enum AnnotationExpressionFields
{
	/// <summary>
	/// Attribute-definition fields use the low hex digit, 0x1 to 0x9, and block fields use the next
	/// digit, 0x10 to 0x90, so a value such as 0x12 combines BlockPosition with
	/// AttributeDefinitionTextStyle.
	/// </summary>
	UndefinedField = 0x0,
	AttributeDefinitionAnnotationString = 0x1,
	AttributeDefinitionTextStyle = 0x2,
	AttributeDefinitionTextHeight = 0x3,
	AttributeDefinitionTextLayer = 0x4,
	AttributeDefinitionTextColor = 0x5,
	AttributeDefinitionTextRotation = 0x6,
	AttributeDefinitionTextJustification = 0x7,
	AttributeDefinitionTextLineWeight = 0x8,
	AttributeDefinitionTextTrueColor = 0x9,
	BlockPosition = 0x10,
	BlockRotation = 0x20,
	BlockScaleFactor = 0x30,
	BlockColor = 0x40,
	BlockLayer = 0x50,
	BlockLinetype = 0x60,
	BlockLineWeight = 0x70,
	BlockAssocEntity = 0x80,
	BlockTrueColor = 0x90
}

[Wrapper("AcMapAnnotationManager::eInsertPrecedenceMode")]
public enum InsertPrecedenceMode
{
	ExpressionPriority = 0x0,
	OverridePriority = 0x1
}
