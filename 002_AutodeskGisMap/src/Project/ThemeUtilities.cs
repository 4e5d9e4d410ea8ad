using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.ObjectData;
namespace Autodesk.Gis.Map.Project
{
    /// <summary>
    /// Helper class containing useful method for Theme Wizard
    /// </summary>
    public sealed class ThemeUtilities
    {
        /// <summary>
        /// Default Private Constructor
        /// </summary>
        private ThemeUtilities()
        { }
    }
}
