/*
 * Exercises the Map import/export API against a host drawing built from a temporary script:
 * looking up formats by name, the exporter's per-entity events, the importer's records after an
 * export, and what happens once the drawing is closed. Each export or import test first calls
 * OpenDrawing, so the exporter always sees the same four objects. Import tests export first in the
 * same test, because the importer works on what that export wrote. Handlers are attached to the
 * shared application's exporter and importer, and they are removed in finally blocks so that they
 * do not fire in later tests.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.ImportExport;
using Xunit;

/// <summary>
/// Tests in the same xunit collection never run in parallel, so these tests take turns with the
/// other Host tests on the one host.
/// </summary>
[Collection("Host")]
public class ImportExportTests
{
    static MapApplication App => HostMapApplicationServices.Application;

    /// <summary>Opens a drawing of a line and a point on layer ROADS, a text on layer NAMES, and an aligned dimension.</summary>
    static void OpenDrawing()
    {
        // The script file is deleted as soon as Start returns, so the drawing must already be
        // built from it by then.
        var f = Path.GetTempFileName();
        File.WriteAllLines(f, new[] { "LAYER ROADS 1 -3 on", "LINE ROADS 0,0 10,0", "POINT ROADS 5,5", "TEXT NAMES 1,1 2 Main street" });
        Host.Start(f);
        File.Delete(f);
        // The aligned dimension is added through model space rather than the script. It is the
        // fourth object the exporter offers, and the one it reports an error for.
        Host.ActiveDocument.ModelSpace.AddDimAligned(new double[] { 0, 0, 0 }, new double[] { 10, 0, 0 }, new double[] { 5, 2, 0 });
    }

    [Fact]
    public void FormatsAreListedAndFoundByName()
    {
        // Each pair is a format collection and a name looked up only in that collection; the
        // lookup test below shows E00 is absent from the export formats.
        foreach (var (formats, name) in new[] { (App.ImportFormats, "E00"), (App.ExportFormats, "dgn") })
        {
            // Formats are compared by native pointer, so the check holds even if enumeration
            // builds new wrappers.
            var listed = formats.Cast<Format>().Select(f => f.UnmanagedObject).ToList();
            // The Count of the collection must match the number of enumerated items, and no native
            // format may appear twice.
            Assert.Equal(((ICollection)formats).Count, listed.Count);
            Assert.Equal(listed.Count, listed.Distinct().Count());
            Assert.Contains(formats["SHP"].UnmanagedObject, listed);
            Assert.Contains(formats[name].UnmanagedObject, listed);
        }
    }

    [Fact]
    public void AnUnknownFormatNameFindsNothing()
    {
        // An unknown name returns null rather than throwing. So does an import-only name looked up
        // among the export formats.
        Assert.Null(App.ExportFormats["XYZ"]);
        Assert.Null(App.ExportFormats["E00"]);
        // Only a null name throws, which keeps it apart from the not-found case.
        Assert.Throws<ArgumentNullException>(() => App.ImportFormats[null]);
    }

    [Fact]
    public void ExportOffersEachDrawingObjectAndWritesTheOnesLetThrough()
    {
        OpenDrawing();
        var ex = App.Exporter;
        var offered = new List<Entity>(); var exported = new List<Entity>(); var errors = new List<string>();
        // The handler adds the entity before testing the count, so only the second offered entity
        // is vetoed: the counts 1, 3 and 4 continue, and 2 stops.
        RecordReadyForExportEventHandler ready = (s, e) => { offered.Add(e.Entity); e.ContinueExport = offered.Count != 2; };
        RecordExportedEventHandler done = (s, e) => exported.Add(e.Entity);
        ExportRecordErrorEventHandler error = (s, e) => errors.Add(e.Error);
        ex.RecordReadyForExport += ready; ex.RecordExported += done; ex.ExportRecordError += error;
        try
        {
            var r = ex.Export();
            // All four objects are offered, including the vetoed one and the dimension.
            Assert.Equal(4, offered.Count);
            // Of the three let through, the dimension fails with an error, so offered[0] and
            // offered[2] are the two written.
            Assert.Equal(2u, r.EntitiesExported);
            Assert.Equal(new[] { offered[0], offered[2] }.Select(e => e.UnmanagedObject), exported.Select(e => e.UnmanagedObject));
            Assert.Equal(new[] { "AcDbAlignedDimension cannot be exported" }, errors);
            // The veto counter is past 2 here, so the handler lets every entity through, yet the
            // call with true writes nothing.
            Assert.Equal(0u, ex.Export(true).EntitiesExported);
        }
        finally { ex.RecordReadyForExport -= ready; ex.RecordExported -= done; ex.ExportRecordError -= error; }
    }

    [Fact]
    public void ImportRunsOverTheInputLayersTheLastExportWrote()
    {
        OpenDrawing();
        // This export has no handlers, so every object is let through and only the dimension
        // fails.
        App.Exporter.Export();
        var im = App.Importer;
        // After that export the importer lists two input layers with two items each.
        Assert.Equal(new[] { 2, 2 }, im.Cast<InputLayer>().Select(l => l.Cast<object>().Count()));
        var ids = new List<ObjectId>(); int offered = 0;
        // The pre-increment makes the first record the only one vetoed. Three records are offered
        // and two are imported.
        RecordReadyForImportEventHandler ready = (s, e) => e.ContinueImport = ++offered != 1;
        RecordImportedEventHandler done = (s, e) => ids.Add(e.ObjectId);
        im.RecordReadyForImport += ready; im.RecordImported += done;
        try
        {
            var r = im.Import();
            Assert.Equal(3, offered);
            Assert.Equal(2u, r.EntitiesImported);
            // Each imported record produces its own object id.
            Assert.Equal(2, ids.Distinct().Count());
        }
        finally { im.RecordReadyForImport -= ready; im.RecordImported -= done; }
    }

    [Fact]
    public void AnExportVetoStandsWhateverLaterHandlersSayButOnImportTheLastHandlerWins()
    {
        OpenDrawing();
        // Each pair is subscribed in "no, then yes" order, so the test tells a sticky veto apart
        // from a last-handler-wins rule.
        RecordReadyForExportEventHandler no = (s, e) => e.ContinueExport = false, yes = (s, e) => e.ContinueExport = true;
        RecordReadyForImportEventHandler noI = (s, e) => e.ContinueImport = false, yesI = (s, e) => e.ContinueImport = true;
        App.Exporter.RecordReadyForExport += no; App.Exporter.RecordReadyForExport += yes;
        // The later "yes" handler does not undo the earlier veto, so nothing is exported.
        try { Assert.Equal(0u, App.Exporter.Export().EntitiesExported); }
        finally { App.Exporter.RecordReadyForExport -= no; App.Exporter.RecordReadyForExport -= yes; }
        // A fresh unfiltered export gives the importer records for the import check that follows.
        App.Exporter.Export();
        App.Importer.RecordReadyForImport += noI; App.Importer.RecordReadyForImport += yesI;
        // On import the later "yes" overrides the earlier "no", so all three records come in.
        try { Assert.Equal(3u, App.Importer.Import().EntitiesImported); }
        finally { App.Importer.RecordReadyForImport -= noI; App.Importer.RecordReadyForImport -= yesI; }
    }

    [Fact]
    public void WithNoDrawingOpenExportFailsAndEachImportRecordIsAnError()
    {
        OpenDrawing();
        App.Exporter.Export();
        // Closing the only drawing leaves the session without an active drawing.
        Host.Type("CLOSE");
        // Export fails at once with an exception carrying the NotInitialized code.
        Assert.Equal((int)ImportExportErrorCode.NotInitialized, Assert.Throws<MapImportExportException>(() => App.Exporter.Export()).ErrorCode);
        var errors = new List<string>();
        ImportRecordErrorEventHandler error = (s, e) => errors.Add(e.Error);
        App.Importer.ImportRecordError += error;
        // Import does not throw. It reports each record through the error event and imports none.
        try { Assert.Equal(0u, App.Importer.Import().EntitiesImported); }
        finally { App.Importer.ImportRecordError -= error; }
        // There is one error for each of the three records written by the export before the close.
        Assert.Equal(3, errors.Count);
    }
}
