/*
 * Covers the per-database book manager cache on the Map application and the book error manager's
 * status rules. GetBookManager returns the same manager for the same database, a different one for
 * another database, and a new one once a database has been disposed. This holds even when the
 * disposed database's native pointer is wrapped again. Each error status counts as exactly one of
 * success, warning or error. The static ErrorType follows the last status pushed.
 */
using System;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.MapBook;
using Xunit;
using MapErrorType = Autodesk.Gis.Map.Constants.ErrorType;

[Collection("Host")]
public class MapBookTests
{
    [Fact]
    public void EachDatabaseHasOneBookManagerDroppedWhenTheDatabaseGoes()
    {
        Host.Start(null, null);
        var app = HostMapApplicationServices.Application;
        var docs = Application.DocumentManager.Cast<Document>().ToArray();
        var db = docs[1].Database;
        // The native pointer is saved before the close so that a new wrapper can be built over it
        // afterwards.
        IntPtr p = db.UnmanagedObject;
        var m = app.GetBookManager(db);
        // The database is fetched again from the document, so the match shows the cache works by
        // database and not by the local variable.
        Assert.Same(m, app.GetBookManager(docs[1].Database));
        Assert.NotSame(m, app.GetBookManager(docs[0].Database));
        Assert.False(BookManager.HasMapBookData(db));
        MapBookModifiedEventHandler h = (s, e) => { };
        // Adding and then removing a handler must simply succeed, since no book change happens in
        // between.
        m.MapBookModified += h; m.MapBookModified -= h;
        Host.Type("CLOSE");
        Assert.True(db.IsDisposed);
        // A new manager for the rewrapped pointer shows that the old cache entry was dropped when
        // the database was disposed.
        Assert.NotSame(m, app.GetBookManager((Database)RXObject.Create(p, false)));
    }

    [Fact]
    public void StatusesAreSuccessWarningOrErrorAndTheLastPushedGivesTheErrorType()
    {
        var em = BookManager.ErrorManager;
        // Each status sets exactly one of the three flags.
        Assert.Equal(new[] { true, false, false }, new[] { em.IsSuccess(ErrorStatus.OK), em.IsWarning(ErrorStatus.OK), em.IsError(ErrorStatus.OK) });
        Assert.Equal(new[] { false, true, false }, new[] { em.IsSuccess(ErrorStatus.TitleBlockNotFound), em.IsWarning(ErrorStatus.TitleBlockNotFound), em.IsError(ErrorStatus.TitleBlockNotFound) });
        Assert.Equal(new[] { false, false, true }, new[] { em.IsSuccess(ErrorStatus.SheetSetNotFound), em.IsWarning(ErrorStatus.SheetSetNotFound), em.IsError(ErrorStatus.SheetSetNotFound) });
        Assert.Equal("Title block not found", em.Message(ErrorStatus.TitleBlockNotFound));
        // Pushing a warning status sets ErrorType to AdeWarning, and a later error status replaces
        // it with AdeError.
        em.PushErrorMessage(ErrorStatus.TitleBlockNotFound);
        Assert.Equal((int)MapErrorType.AdeWarning, ErrorManager.ErrorType);
        em.PushErrorMessage(ErrorStatus.SheetSetNotFound);
        Assert.Equal((int)MapErrorType.AdeError, ErrorManager.ErrorType);
    }
}
