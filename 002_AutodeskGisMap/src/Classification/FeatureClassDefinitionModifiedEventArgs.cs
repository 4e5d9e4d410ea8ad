/*
 * Event data pairing a file name with a class name; the constructor sets both and only getters
 * expose them.
 */
using System;

namespace Autodesk.Gis.Map.Classification
{
  public class FeatureClassDefinitionModifiedEventArgs : EventArgs
  {
    private string m_psFileName;
    private string m_psClsName;

    public string FileName
    {
      get
      {
        return m_psFileName;
      }
    }

    public string ClassName
    {
      get
      {
        return m_psClsName;
      }
    }

    public FeatureClassDefinitionModifiedEventArgs(string fileName, string className)
    {
      // Arguments are copied into the fields unchecked, so null or empty values are returned
      // unchanged.
      m_psFileName = fileName;
      m_psClsName = className;
    }
  }
}
