' Registers AutoCAD commands that prepare GDAL/OGR for the plugin and host the viewer control in a
' docked palette. ShowUrbexViewer builds the palette set and its DockControl once, keeps both in
' shared fields, and on later calls only makes the palette visible again. CenterUrbexViewer and
' RefreshUrbexViewerInfo forward to that control and do nothing until it exists. GDAL's data
' folder is pointed at the folder holding this assembly, either as a process environment variable
' or as a GDAL config option. The GDAL_DATA checks report at which environment scopes that
' variable is defined.
Imports System.Collections
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO
Imports System.Environment
Imports OSGeo.GDAL
Imports OSGeo.OGR
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface

Imports Autodesk.AutoCAD.Windows

Namespace Fentafen.Urbex.Plugins.AutoCAD

    Public Class Commands
        Implements IExtensionApplication

        Private Shared ps As Autodesk.AutoCAD.Windows.PaletteSet = Nothing
        Private Shared urbexControl As DockControl = Nothing

        <CommandMethod("InitUrbexViewer")> _
        Public Shared Sub InitUrbexViewer()
            Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
            Try
                Dim ass As Assembly = Assembly.GetExecutingAssembly
                Dim AssFolder As String = Path.GetDirectoryName(ass.Location)
                ' Only the current AutoCAD process sees this variable; the user and machine
                ' environments are untouched.
                SetEnvironmentVariable("GDAL_DATA", AssFolder, EnvironmentVariableTarget.Process)
                ed.WriteMessage("GDAL_DATA set to " & AssFolder)
            Catch ex As System.Exception
                ed.WriteMessage(ex.Message & vbCrLf)
                ed.WriteMessage(ex.StackTrace & vbCrLf)
            End Try
        End Sub

        <CommandMethod("ShowUrbexViewer")> _
        Public Shared Sub ShowUrbexViewer()
            Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
            Try
                Dim ass As Assembly = Assembly.GetExecutingAssembly
                Dim AssFolder As String = Path.GetDirectoryName(ass.Location)
                ' Drivers are registered on every call, before the palette check, so GDAL and OGR
                ' are ready even when the palette already exists.
                Gdal.AllRegister()
                Ogr.RegisterAll()
                Gdal.SetConfigOption("GDAL_DATA", AssFolder)
                ed.WriteMessage("GDAL_DATA :" & Gdal.GetConfigOption("GDAL_DATA", "") & vbCrLf)
                ' Both shared fields are assigned together only here and are never reset, so the
                ' palette is built once per session and later calls just show it again.
                If (ps Is Nothing AndAlso urbexControl Is Nothing) Then
                    ps = New Autodesk.AutoCAD.Windows.PaletteSet("Urbex Viewer")
                    ps.Size = New System.Drawing.Size(400, 600)
                    ps.DockEnabled = Autodesk.AutoCAD.Windows.DockSides.Left Or Autodesk.AutoCAD.Windows.DockSides.Right
                    urbexControl = New DockControl()
                    urbexControl.Dock = DockStyle.Fill
                    ps.Add("UrbexViewer", urbexControl)
                    ps.KeepFocus = True
                    ps.Visible = True
                Else
                    ps.Visible = True
                End If
            Catch ex As System.Exception
                ed.WriteMessage(ex.Message & vbCrLf)
                ed.WriteMessage(ex.StackTrace & vbCrLf)
            End Try
        End Sub

        <CommandMethod("CenterUrbexViewer")> _
        Public Shared Sub CenterUrbexViewer()
            ' Does nothing until ShowUrbexViewer has created the palette and its control.
            If Not ps Is Nothing AndAlso Not urbexControl Is Nothing Then
                urbexControl.CenterViewer()
            End If
        End Sub

        <CommandMethod("RefreshUrbexViewerInfo")> _
        Public Shared Sub RefreshUrbexViewerInfo()
            ' Uses the same guard as CenterUrbexViewer.
            If Not ps Is Nothing AndAlso Not urbexControl Is Nothing Then
                urbexControl.SetTableInfo()
            End If
        End Sub

        Public Sub Initialize() Implements IExtensionApplication.Initialize
            ' Runs when the assembly loads and only announces the load; GDAL setup waits for the
            ' commands.
            Dim ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
            ed.WriteMessage("Urbex Viewer Loaded")
        End Sub

        Public Sub Terminate() Implements IExtensionApplication.Terminate
        End Sub

        ''' <summary>
        ''' Reports GDAL_DATA at process, user and machine scope in turn. Each scope has its own try
        ''' block, so a failure reading one scope still lets the others run.
        ''' </summary>
        Private Overloads Shared Sub Check_GDAL_DATA_Variables(ByRef edt As Autodesk.AutoCAD.EditorInput.Editor)
            Check_GDAL_DATA(EnvironmentVariableTarget.Process, edt)
            Check_GDAL_DATA(EnvironmentVariableTarget.User, edt)
            Check_GDAL_DATA(EnvironmentVariableTarget.Machine, edt)
        End Sub

        Private Overloads Shared Sub Check_GDAL_DATA(ByVal tgt As EnvironmentVariableTarget, ByRef edt As Autodesk.AutoCAD.EditorInput.Editor)
            Dim de As DictionaryEntry
            Dim varName As String
            Dim varValue As String
            Try
                Dim e As IDictionaryEnumerator = Environment.GetEnvironmentVariables(tgt).GetEnumerator()
                While e.MoveNext()
                    de = CType(e.Current, DictionaryEntry)
                    varName = CStr(de.Key)
                    varValue = CStr(de.Value)
                    ' The name match is exact and case-sensitive, and every scope where the
                    ' variable exists writes its own line.
                    If varName.Equals("GDAL_DATA") Then
                        edt.WriteMessage("GDAL_DATA founded in: " & tgt.ToString & " - value: " & varValue & vbCrLf)
                    End If
                End While
            Catch ex As System.Exception
                edt.WriteMessage(ex.Message & vbCrLf)
                edt.WriteMessage(ex.StackTrace & vbCrLf)
            End Try
        End Sub

    End Class

End Namespace
