/*
 * Reports a coordinate system change and lets a handler refuse it: Veto sets a flag that only code
 * in this assembly can read through IsVetoed.
 */
using System;

namespace Autodesk.Gis.Map.Project
{
  public class CSChangeEventArgs : EventArgs
  {
    private string  m_OldCS;
    private string  m_NewCS;
    private string  m_OldVCS;
    private string  m_NewVCS;
    private bool    m_veto;

    /// <summary>
    /// constructor with old and new ECS and VCS names
    /// </summary>
    public CSChangeEventArgs(string oldCS, string oldVCS, string newCS, string newVCS)
    {
      // Arguments come in the order old CS, old VCS, new CS, new VCS, so (a, b, c, d) gives OldCS
      // a, OldVCS b, NewCS c, NewVCS d.
      m_OldCS     = oldCS;
      m_NewCS     = newCS;
      m_OldVCS    = oldVCS;
      m_NewVCS    = newVCS;
      m_veto      = false;
    }

    /// <summary>
    /// This form leaves OldVCS and NewVCS null.
    /// </summary>
    public CSChangeEventArgs(string oldCS, string newCS)
    {
      m_OldCS     = oldCS;
      m_NewCS     = newCS;
      m_veto      = false;
    }

    /// <summary>
    /// Nothing clears the flag, so a single Veto stays in force.
    /// </summary>
    public void Veto()
    {
      m_veto = true;
    }

    /// Old ECS
    public string OldCS { get { return( m_OldCS ); }}

    /// New ECS
    public string NewCS { get { return( m_NewCS ); }}

    /// Old VCS
    public string OldVCS { get { return( m_OldVCS ); }}

    /// New VCS
    public string NewVCS { get { return( m_NewVCS ); }}

    /// Veto status
    internal bool IsVetoed { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] get { return( m_veto ); }}
  };
}
