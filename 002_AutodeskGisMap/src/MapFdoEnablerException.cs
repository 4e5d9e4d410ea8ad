/*
 * Exception type for FDO enabler failures in Map, carrying an integer error code through
 * MapException. GetObjectData writes the inherited m_es code under the key
 * "AcMapFdoEnablerErrorCode". The deserialization constructor reads it back from that key, so the
 * code survives a serialization round trip.
 */
using System;
using System.Runtime.Serialization;
using System.Security.Permissions;

namespace Autodesk.Gis.Map
{
	[Serializable]
	public class MapFdoEnablerException : MapException
	{
		public MapFdoEnablerException(string message, Exception innerException) : base(message, innerException)
		{
		}

		public MapFdoEnablerException(string message) : base(message)
		{
		}

		public MapFdoEnablerException(int es, string message, Exception innerException) : base(es, message, innerException)
		{
		}

		public MapFdoEnablerException(int es, string message) : base(es, message)
		{
		}

		public MapFdoEnablerException(int es) : base(es)
		{
		}

		/// <summary>
		/// The parameterless form still passes a code to the base: int.MinValue.
		/// </summary>
		public MapFdoEnablerException() : base(int.MinValue)
		{
		}

		protected MapFdoEnablerException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			m_es = info.GetInt32("AcMapFdoEnablerErrorCode");
		}

		[SecurityPermission(SecurityAction.Demand, SerializationFormatter = true)]
		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("AcMapFdoEnablerErrorCode", m_es);
		}
	}
}
