/*
 * Declares the handler delegates for query and query-category changes (added, deleted, renamed
 * and, for queries alone, modified), each taking the sender and a typed event-args object.
 */
namespace Autodesk.Gis.Map.Query;

public delegate void QueryAddedEventHandler(object sender, QueryAddedEventArgs e);

public delegate void QueryCategoryAddedEventHandler(object sender, QueryCategoryAddedEventArgs e);

public delegate void QueryCategoryDeletedEventHandler(object sender, QueryCategoryDeletedEventArgs e);

public delegate void QueryCategoryRenamedEventHandler(object sender, QueryCategoryRenamedEventArgs e);

public delegate void QueryDeletedEventHandler(object sender, QueryDeletedEventArgs e);

public delegate void QueryModifiedEventHandler(object sender, QueryModifiedEventArgs e);

public delegate void QueryRenamedEventHandler(object sender, QueryRenamedEventArgs e);
