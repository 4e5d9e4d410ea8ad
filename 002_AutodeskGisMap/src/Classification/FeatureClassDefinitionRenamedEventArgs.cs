/*
 * Event data for a rename, holding the file name and the class name before and after; the
 * constructor sets all three once.
 */
using System;

namespace Autodesk.Gis.Map.Classification
{
  public class FeatureClassDefinitionRenamedEventArgs : EventArgs
  {
    private string m_psFileName;
    private string m_psClsName;
    private string m_psNewClsName;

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

    public string NewClassName
    {
      get
      {
        return m_psNewClsName;
      }
    }

    public FeatureClassDefinitionRenamedEventArgs(string fileName, string className, string newClassName)
    {
      m_psFileName = fileName;
      m_psClsName = className;
      // NewClassName is not compared with ClassName, so identical old and new names are kept as
      // given.
      m_psNewClsName = newClassName;
    }
  }
}
