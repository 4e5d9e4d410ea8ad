// Gets the session of the GIS API the way a plug-in does and prints what it reads.
using System;
using Autodesk.Gis.Map;

static class Program
{
    static void Main()
    {
        MapApplication app = HostMapApplicationServices.Application;
        Console.WriteLine("Session: " + app.GetType().FullName);
        Console.WriteLine("Same session on a second read: " + ReferenceEquals(app, HostMapApplicationServices.Application));
        Console.WriteLine("Current user: " + app.GetCurrentUser());
        app.Options.QueryFileDirectory = "queries";
        Console.WriteLine("Query file directory option: " + app.Options.QueryFileDirectory);
        int projects = 0;
        foreach (var p in app.Projects) projects++;
        Console.WriteLine("Projects: " + projects);
    }
}
