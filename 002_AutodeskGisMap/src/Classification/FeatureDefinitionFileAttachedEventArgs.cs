using System;

namespace Autodesk.Gis.Map.Classification
{
  /// <summary>
  /// Event data naming the classification definition file that was attached; the name is stored as
  /// given.
  /// </summary>
  public class FeatureDefinitionFileAttachedEventArgs : EventArgs
  {
    private string m_psFileName;

    /// <value>
    /// Returns the full path and name of the classification definition XML file
    /// that was attached.
    /// </value>
    /// <remarks>
    /// <p>If an error occurs in firing this event, verify that the string is
    /// not <c>null</c> or <c>Nothing</c>.</p>
    /// </remarks>
    public string FileName
    {
      get
      {
        // May be null if the raiser passed null; nothing here validates it.
        return m_psFileName;
      }
    }

    public FeatureDefinitionFileAttachedEventArgs(string fileName)
    {
      m_psFileName = fileName;
    }
  }
}
