/*
 * Carries the Style passed to the constructor so that handlers can read it back through the Style
 * property.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
  public class StyleModifiedEventArgs : EventArgs
  {
    private Style m_pStyle;

    public StyleModifiedEventArgs(Style item)
    {
      m_pStyle = item;
    }

    public Style Style { get { return (m_pStyle); } }
  }
}
