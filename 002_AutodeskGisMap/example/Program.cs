// Opens drawings in the stand-in host (the files given, else two empty ones), gets the session of the GIS API the way a plug-in does and prints what it reads.
using System;
using Autodesk.Gis.Map;

static class Program
{
    static void Main(string[] args)
    {
        Autodesk.AutoCAD.Host.Start(args.Length > 0 ? args : new string[] { null, null });
        MapApplication app = HostMapApplicationServices.Application;
        Console.WriteLine("Session: " + app.GetType().FullName);
        Console.WriteLine("Same session on a second read: " + ReferenceEquals(app, HostMapApplicationServices.Application));
        Console.WriteLine("Current user: " + app.GetCurrentUser());
        app.Options.QueryFileDirectory = "queries";
        Console.WriteLine("Query file directory option: " + app.Options.QueryFileDirectory);
        int projects = 0;
        foreach (Autodesk.Gis.Map.Project.ProjectModel p in app.Projects)
            Console.WriteLine("Project " + ++projects + (p.Active ? " (active drawing)" : "") + ", services there: " + (p.Topologies != null));
    }
}
