// Stand-in for the native GIS engine's session: the one session object of the process.
global using static Session;
using System;

internal static unsafe class Session
{
	static AcMapSession* s_session;
	internal static AcMapSession* AcMapGetSession() => s_session != null ? s_session : (s_session = E.New<AcMapSession>());
}

internal unsafe partial class Module1
{
	/// <summary>The session's user: the one set on it, else the account the process runs under.</summary>
	internal static string SessionUser(AcMapSession* s, bool loginName) => E.Get<string>(s, loginName ? "LoginName" : "UserName") ?? Environment.UserName;
}
