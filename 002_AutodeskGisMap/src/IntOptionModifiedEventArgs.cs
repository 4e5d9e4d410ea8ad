using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
  /// <summary>
  /// Carries an integer option's name together with its value before and after a change.
  /// </summary>
  public class IntOptionModifiedEventArgs : EventArgs
  {
    // the name which had its value changed
    private string m_psName;
    // the value before the change
    private int m_nOldValue;
    // the value after the change
    private int m_nNewValue;

    public IntOptionModifiedEventArgs(string name, int oldValue, int newValue)
    {
      m_psName = name;
      m_nOldValue = oldValue;
      m_nNewValue = newValue;
    }

    // which name was modified
    public string Name { get { return (m_psName); } }

    // what was the value before the change
    public int OldValue { get { return (m_nOldValue); } }

    // what is the value after the change
    public int NewValue { get { return (m_nNewValue); } }
  }
}
