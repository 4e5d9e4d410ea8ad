/*
 * Pairs a template name with the object id of its block definition; both are set at construction
 * and only read afterwards.
 */
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Annotation
{
	public sealed class AnnotationTemplate
	{
		/// <summary>
		/// Internal, so only code in this assembly can create templates, as the Annotations indexer
		/// does.
		/// </summary>
		internal AnnotationTemplate(string templateName, ObjectId templateId)
		{
			this.m_templateName = templateName;
			this.m_id = templateId;
		}

		private AnnotationTemplate()
		{
		}

		public ObjectId BlockDefinitionId
		{
			get
			{
				return this.m_id;
			}
		}

		public string Name
		{
			get
			{
				return this.m_templateName;
			}
		}

		// Fields
		private string m_templateName;

		private ObjectId m_id;
	}
}
