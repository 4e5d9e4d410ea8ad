/*
 * Declares the handler delegates for project-level notifications: drawings being attached,
 * activated, deactivated, detached or having settings changed, coordinate-system changes,
 * transforms, ID swaps and query completion. It also declares three small option enums. Each
 * delegate takes the sender and a typed event-args object.
 */
using System.Runtime;
using Autodesk.Gis.Map.Query;
using Autodesk.Gis.Map.Topology;
using Autodesk.Gis.Map.Utilities;

namespace Autodesk.Gis.Map.Project;

/// <summary>
/// Swap-ID notifications come as begin, end and abort handler types, and drawing activation and
/// attachment each have to-be, done and cancelled types.
/// </summary>
public delegate void AbortSwapIdEventHandler(object sender, AbortSwapIdEventArgs e);

public delegate void BeginSwapIdEventHandler(object sender, BeginSwapIdEventArgs e);

public delegate void BeginTransformEventHandler(object sender, BeginTransformEventArgs e);

public delegate void CSChangeEventHandler(object sender, CSChangeEventArgs e);

/// <summary>
/// These three enums have no Wrapper attribute and begin at 1, so a zero value cast to them matches
/// no member.
/// </summary>
public enum DefaultJoinOperator
{
	OperatorOr = 1,
	OperatorAnd = 2
}

public delegate void DrawingActivatedEventHandler(object sender, DrawingActivatedEventArgs e);

public delegate void DrawingActivationCancelledEventHandler(object sender, DrawingActivationCancelledEventArgs e);

public delegate void DrawingAttachCancelledEventHandler(object sender, DrawingAttachCancelledEventArgs e);

public delegate void DrawingAttachedEventHandler(object sender, DrawingAttachedEventArgs e);

public delegate void DrawingDeactivatedEventHandler(object sender, DrawingDeactivatedEventArgs e);

public delegate void DrawingDetachedEventHandler(object sender, DrawingDetachedEventArgs e);

public delegate void DrawingSettingsModifiedEventHandler(object sender, DrawingSettingsModifiedEventArgs e);

public delegate void DrawingToBeActivatedEventHandler(object sender, DrawingToBeActivatedEventArgs e);

public delegate void DrawingToBeAttachedEventHandler(object sender, DrawingToBeAttachedEventArgs e);

public delegate void EndQueryEventHandler(object sender, EndQueryEventArgs e);

public delegate void EndSwapIdEventHandler(object sender, EndSwapIdEventArgs e);

public enum LocationForQuery
{
	InsertingPoint = 1,
	BoundingPoint = 2
}

public enum PreviewDefinition
{
	FromCurrent = 1,
	FromAttached = 2
}
