using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
  /// <summary>
  /// Carries a string option's name together with its value before and after a change.
  /// </summary>
  public class StringOptionModifiedEventArgs : EventArgs
  {
    // the name which had its value changed
    private string m_psName;
    // the value before the change
    private string m_psOldValue;
    // the value after the change
    private string m_psNewValue;

    public StringOptionModifiedEventArgs(string name, string oldValue, string newValue)
    {
      m_psName = name;
      m_psOldValue = oldValue;
      m_psNewValue = newValue;
    }

    // which name was modified
    public string Name { get { return (m_psName); } }

    // what was the value before the change
    public string OldValue { get { return (m_psOldValue); } }

    // what is the value after the change
    public string NewValue { get { return (m_psNewValue); } }
  }
}
