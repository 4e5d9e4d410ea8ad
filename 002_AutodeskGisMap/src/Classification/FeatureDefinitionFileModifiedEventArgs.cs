/*
 * Event data carrying one file name, set once by the constructor and read back through the
 * FileName getter.
 */
using System;

namespace Autodesk.Gis.Map.Classification
{
  public class FeatureDefinitionFileModifiedEventArgs : EventArgs
  {
    private string m_psFileName;

    public string FileName
    {
      get
      {
        return m_psFileName;
      }
    }

    public FeatureDefinitionFileModifiedEventArgs(string fileName)
    {
      m_psFileName = fileName;
    }
  }
}
