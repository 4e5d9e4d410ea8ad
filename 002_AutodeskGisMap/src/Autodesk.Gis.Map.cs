/*
 * Delegate types for alias, integer option, string option and project lifecycle events; each
 * handler receives the sender and an event-args type specific to its event.
 */
namespace Autodesk.Gis.Map;

public delegate void AliasAddedEventHandler(object sender, AliasAddedEventArgs e);
public delegate void AliasDeletedEventHandler(object sender, AliasDeletedEventArgs e);
public delegate void IntOptionModifiedEventHandler(object sender, IntOptionModifiedEventArgs e);
/// <summary>
/// Project closing is reported in two steps, through a begin-close event and a separate end-close
/// event.
/// </summary>
public delegate void ProjectBeginCloseEventHandler(object sender, ProjectBeginCloseEventArgs e);
public delegate void ProjectCreatedEventHandler(object sender, ProjectCreatedEventArgs e);
public delegate void ProjectEndCloseEventHandler(object sender, ProjectEndCloseEventArgs e);
public delegate void ProjectOpenedEventHandler(object sender, ProjectOpenedEventArgs e);
public delegate void StringOptionModifiedEventHandler(object sender, StringOptionModifiedEventArgs e);
