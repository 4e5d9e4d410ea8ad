/*
 * Exception types for Map operations, each carrying an integer error code beside the usual message
 * and inner exception. Constructors that take es store it; those that do not leave the code at 0,
 * except the parameterless ones, which set a default for each class. MapException and its subclass
 * MapImportExportException share MapException's protected field, while the feature class,
 * topology, thematic range and plot set exceptions derive straight from Exception and hold private
 * fields. The topology and plot set types expose the code read-only as AdsErrorCode; the others
 * expose a settable ErrorCode.
 */
using System;
using System.Runtime.Serialization;

namespace Autodesk.Gis.Map
{
    [Serializable]
    public class MapException : Exception, ISerializable
    {
        /// <summary>
        /// Protected, so subclasses such as MapImportExportException share one code field rather
        /// than declaring their own.
        /// </summary>
        protected int m_es;
        /// <summary>
        /// Used by the serialization machinery; delegates to the base Exception.
        /// </summary>
        protected MapException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context) { }
        public MapException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public MapException(string message)
            : base(message)
        {
        }
        public MapException(int es, string message, Exception innerException)
            : base(message, innerException)
        {
            this.m_es = es;
        }
        public MapException(int es, string message)
            : base(message)
        {
            this.m_es = es;
        }
        public MapException(int es)
        {
            this.m_es = es;
        }
        /// <summary>
        /// The default code is 1, unlike the message-only constructors, which leave it at 0.
        /// </summary>
        public MapException()
        {
            this.m_es = 1;
        }
        /// <summary>
        /// Read and write; the value is never validated, so any int, including a negative one, is
        /// kept.
        /// </summary>
        public int ErrorCode
        {
            get
            {
                return m_es;
            }
            set
            {
                m_es = value;
            }
        }
    }
    /// <summary>
    /// Parallel to MapException but not derived from it, so a catch of MapException does not catch
    /// this type.
    /// </summary>
    [Serializable]
    public class MapFeatureClassException : Exception, ISerializable
    {
        private int m_es;
        public MapFeatureClassException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public MapFeatureClassException(string message)
            : base(message)
        {
        }
        public MapFeatureClassException(int es, string message, Exception innerException)
            : base(message, innerException)
        {
            this.m_es = es;
        }
        public MapFeatureClassException(int es, string message)
            : base(message)
        {
            this.m_es = es;
        }
        public MapFeatureClassException(int es)
        {
            this.m_es = es;
        }
        /// <summary>
        /// The parameterless form sets code 2, while the message-only forms leave it at 0.
        /// </summary>
        public MapFeatureClassException()
        {
            this.m_es = 2;
        }
        public int ErrorCode
        {
            get
            {
                return m_es;
            }
            set
            {
                m_es = value;
            }
        }
    }
    /// <summary>
    /// Derives from MapException, so catch blocks for MapException also receive it, and every
    /// constructor forwards to the matching base constructor.
    /// </summary>
    [Serializable]
    public class MapImportExportException : MapException
    {
        public MapImportExportException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public MapImportExportException(string message)
            : base(message)
        {
        }
        public MapImportExportException(int es, string message, Exception innerException)
            : base(es, message, innerException)
        {
        }
        public MapImportExportException(int es, string message)
            : base(es, message)
        {
        }
        public MapImportExportException(int es)
            : base(es)
        {
        }
        /// <summary>
        /// Calls MapException(int) with 2, so new MapImportExportException().ErrorCode is 2 rather
        /// than the 1 that MapException() would give.
        /// </summary>
        public MapImportExportException()
            : base(2)
        {
        }
    }
    /// <summary>
    /// Exposes its code only through the read-only AdsErrorCode, so the code can be set only
    /// through a constructor.
    /// </summary>
    [Serializable]
    public class MapTopologyException : Exception, System.Runtime.Serialization.ISerializable
    {
        private int m_es;
        public MapTopologyException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public MapTopologyException(string message)
            : base(message)
        {
        }
        public MapTopologyException(int es, string message, Exception innerException)
            : base(message, innerException)
        {
            this.m_es = es;
        }
        public MapTopologyException(int es, string message)
            : base(message)
        {
            this.m_es = es;
        }
        public MapTopologyException(int es)
        {
            this.m_es = es;
        }
        /// <summary>
        /// The default code is -5001, the same as MapPlotSetException's.
        /// </summary>
        public MapTopologyException()
        {
            this.m_es = -5001;
        }
        public int AdsErrorCode
        {
            get
            {
                return m_es;
            }
        }
    }
    /// <summary>
    /// The parameterless constructor sets 0 explicitly, the value the field already holds, so every
    /// constructor without es yields ErrorCode 0.
    /// </summary>
    [Serializable]
    public class ThematicBuildRangesException : Exception, ISerializable
    {
        private  int m_es;
        public ThematicBuildRangesException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public ThematicBuildRangesException(string message)
            : base(message)
        {
        }
        public ThematicBuildRangesException(int es, string message, Exception innerException)
            : base(message, innerException)
        {
            this.m_es = es;
        }
        public ThematicBuildRangesException(int es, string message)
            : base(message)
        {
            this.m_es = es;
        }
        public ThematicBuildRangesException(int es)
        {
            this.m_es = es;
        }
        public ThematicBuildRangesException()
        {
            this.m_es = 0;
        }
        public int ErrorCode
        {
            get
            {
                return m_es;
            }
            set
            {
                m_es = value;
            }
        }
    }
    /// <summary>
    /// Same shape as MapTopologyException, with a read-only AdsErrorCode and a default of -5001,
    /// but not related to it by inheritance.
    /// </summary>
    [Serializable]
    public class MapPlotSetException : Exception, ISerializable
    {
        private int m_es;
        public MapPlotSetException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
        public MapPlotSetException(string message)
            : base(message)
        {
        }
        public MapPlotSetException(int es, string message, Exception innerException)
            : base(message, innerException)
        {
            this.m_es = es;
        }
        public MapPlotSetException(int es, string message)
            : base(message)
        {
            this.m_es = es;
        }
        public MapPlotSetException(int es)
        {
            this.m_es = es;
        }
        public MapPlotSetException()
        {
            this.m_es = -5001;
        }
        public int AdsErrorCode
        {
            get
            {
                return m_es;
            }
        }
    }
}
