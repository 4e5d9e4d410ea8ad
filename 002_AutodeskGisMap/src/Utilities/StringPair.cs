/*
 * Holds two strings that callers may read and replace at any time; neither value is checked.
 */
using System.Runtime.CompilerServices;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Utilities
{
  public sealed class StringPair
  {
    private string m_sFirst;
    private string m_sSecond;

    public StringPair(string first, string second)
    {
      m_sFirst = first;
      m_sSecond = second;
    }

    /// <summary>
    /// With one argument the second string starts null, and the parameterless form leaves both
    /// null.
    /// </summary>
    public StringPair(string first)
    {
      m_sFirst = first;
      m_sSecond = null;
    }

    public StringPair()
    {
      m_sFirst = null;
      m_sSecond = null;
    }

    public string First
    {
      get { return( m_sFirst ); }
      set { m_sFirst = value; }
    }

    public string Second
    {
      get { return( m_sSecond ); }
      set { m_sSecond = value; }
    }
  }
}
