' Stand-in for the GDAL/OGR .NET bindings (OSGeo.GDAL, OSGeo.OGR): hands on to Debian's GDAL library by P/Invoke.
Namespace OSGeo.GDAL
    Public Class Gdal
        Friend Const GdalLib = "libgdal.so.32"

        <DllImport(GdalLib)> Private Shared Sub GDALAllRegister()
        End Sub

        <DllImport(GdalLib)> Private Shared Sub CPLSetConfigOption(key As String, value As String)
        End Sub

        <DllImport(GdalLib)> Private Shared Function CPLGetConfigOption(key As String, defaultValue As String) As IntPtr
        End Function

        Public Shared Sub AllRegister()
            GDALAllRegister()
        End Sub

        Public Shared Sub SetConfigOption(key As String, value As String)
            CPLSetConfigOption(key, value)
        End Sub

        ' The default is applied here, as GDAL hands back the default's own pointer when the key is unset.
        Public Shared Function GetConfigOption(key As String, defaultValue As String) As String
            Dim p = CPLGetConfigOption(key, Nothing)
            Return If(p = IntPtr.Zero, defaultValue, Marshal.PtrToStringAnsi(p))
        End Function
    End Class
End Namespace

Namespace OSGeo.OGR
    Public Class Ogr
        <DllImport(GDAL.Gdal.GdalLib)> Private Shared Sub OGRRegisterAll()
        End Sub

        Public Shared Sub RegisterAll()
            OGRRegisterAll()
        End Sub
    End Class
End Namespace
