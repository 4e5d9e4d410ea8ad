/*
 * Event data carrying a file name and a class name, both fixed at construction; neither property
 * has a setter.
 */
using System;

namespace Autodesk.Gis.Map.Classification
{
  public class FeatureClassDefinitionCreatedEventArgs : EventArgs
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

    public FeatureClassDefinitionCreatedEventArgs(string fileName, string className)
    {
      // Both values are stored as given, so null or empty strings pass through unchecked.
      m_psFileName = fileName;
      m_psClsName = className;
    }
  }
}
