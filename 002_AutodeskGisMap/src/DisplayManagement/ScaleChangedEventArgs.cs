/*
 * Signals a scale change to handlers and carries no data.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
  public class ScaleChangedEventArgs : EventArgs
  {
    public ScaleChangedEventArgs()
    {}
  }
}
