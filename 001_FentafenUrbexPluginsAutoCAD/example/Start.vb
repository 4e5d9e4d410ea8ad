' Start example: plays the CAD program's part: opens the drawings given (default: sample.dwgtxt), loads the plug-in, runs the command line.
Module Start
    <STAThread>
    Sub Main(args As String())
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Autodesk.AutoCAD.Host.Start(If(args.Length > 0, args, {IO.Path.Combine(here, "sample.dwgtxt")}))
        Autodesk.AutoCAD.Host.Load(IO.Path.Combine(here, "FentafenUrbexPluginsAutoCAD.dll"))
        Autodesk.AutoCAD.Host.Run()
    End Sub
End Module
