/*
 * Tells handlers which kind of transforming operation is starting, as one TransformEventType value
 * fixed at construction.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Project
{
  public class BeginTransformEventArgs : EventArgs
  {
    private TransformEventType m_eEventType;
    public BeginTransformEventArgs(TransformEventType type)
    {
      m_eEventType = type;
    }

    /// the event type - one of the transforming events
    public TransformEventType EventType { get { return( m_eEventType ); }}

    public enum TransformEventType
    {
      /// <summary>
      /// TransNone is 0, the enum's default, so an unset field of this type reads as TransNone.
      /// </summary>
      TransNone = 0,
      DrawQuery = 1,
      PreviewQuery = 2,
      ReportQuery = 3,
      SaveBack = 4,
      RubberSheet = 5,
      Transform = 6,
    }
  }
}
