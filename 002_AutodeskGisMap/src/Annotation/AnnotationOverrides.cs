/*
 * Holds one set of annotation overrides as a mutable struct that mirrors the native type named in
 * the Wrapper attribute. It has six value overrides (rotation, scale factor, color, layer,
 * linetype, lineweight) and seven expression strings, one for each value override plus one for
 * position. Because it is a struct, assigning it copies the field references, so setting a
 * property on a copy leaves the original unchanged. Equals, == and != all decide equality through
 * IsEqualTo.
 */
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Annotation
{
	[Wrapper("AcMapAnnotationManager::AnnotationOverrides")]
	public partial struct AnnotationOverrides
	{
		/// <summary>
		/// Sets all thirteen fields to null, which leaves the struct in the same state as
		/// default(AnnotationOverrides).
		/// </summary>
		public void Clear()
		{
			this.rotationOverride = null;
			this.scaleFactorOverride = null;
			this.colorOverride = null;
			this.layerOverride = null;
			this.linetypeOverride = null;
			this.lineweightOverride = null;
			this.rotationExpressionOverride = null;
			this.scaleFactorExpressionOverride = null;
			this.colorExpressionOverride = null;
			this.layerExpressionOverride = null;
			this.linetypeExpressionOverride = null;
			this.lineweightExpressionOverride = null;
			this.positionExpressionOverride = null;
		}

		/// <summary>
		/// Like ScaleFactorOverride, this has only a getter, so its field is set only by code
		/// inside the assembly or reset by Clear.
		/// </summary>
		public object RotationOverride
		{
			get
			{
				return this.rotationOverride;
			}
		}

		public object ScaleFactorOverride
		{
			get
			{
				return this.scaleFactorOverride;
			}
		}

		/// <summary>
		/// Reads and writes colorOverride; no other public member reaches that field.
		/// </summary>
		public Color Name
		{
			get
			{
				return this.colorOverride;
			}
			set
			{
				this.colorOverride = value;
			}
		}

		public string LayerOverride
		{
			get
			{
				return this.layerOverride;
			}
			set
			{
				this.layerOverride = value;
			}
		}

		public string LinetypeOverride
		{
			get
			{
				return this.linetypeOverride;
			}
			set
			{
				this.linetypeOverride = value;
			}
		}

		/// <summary>
		/// Typed as object, so any value can be stored, and nothing here checks its type.
		/// </summary>
		public object LineweightOverride
		{
			get
			{
				return this.lineweightOverride;
			}
			set
			{
				this.lineweightOverride = value;
			}
		}

		public string RotationExpressionOverride
		{
			get
			{
				return this.rotationExpressionOverride;
			}
			set
			{
				this.rotationExpressionOverride = value;
			}
		}

		public string ScaleFactorExpressionOverride
		{
			get
			{
				return this.scaleFactorExpressionOverride;
			}
			set
			{
				this.scaleFactorExpressionOverride = value;
			}
		}

		public string ColorExpressionOverride
		{
			get
			{
				return this.colorExpressionOverride;
			}
			set
			{
				this.colorExpressionOverride = value;
			}
		}

		public string LayerExpressionOverride
		{
			get
			{
				return this.layerExpressionOverride;
			}
			set
			{
				this.layerExpressionOverride = value;
			}
		}

		public string LinetypeExpressionOverride
		{
			get
			{
				return this.linetypeExpressionOverride;
			}
			set
			{
				this.linetypeExpressionOverride = value;
			}
		}

		public string LineweightExpressionOverride
		{
			get
			{
				return this.lineweightExpressionOverride;
			}
			set
			{
				this.lineweightExpressionOverride = value;
			}
		}

		public string PositionExpressionOverride
		{
			get
			{
				return this.positionExpressionOverride;
			}
			set
			{
				this.positionExpressionOverride = value;
			}
		}

		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		public override bool Equals(object obj)
		{
			// A null argument, or an object that is not a boxed AnnotationOverrides, fails this
			// test and returns false.
			if (!(obj is AnnotationOverrides))
			{
				return false;
			}
			// Unboxes a copy of the argument; the comparison itself is made by IsEqualTo with this
			// as the receiver.
			AnnotationOverrides annotationOverrides = (AnnotationOverrides)obj;
			AnnotationOverrides annotationOverrides2 = this;
			return annotationOverrides2.IsEqualTo(annotationOverrides);
		}

		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		public static bool operator !=(AnnotationOverrides left, AnnotationOverrides right)
		{
			AnnotationOverrides annotationOverrides = left;
			// Returns the negation of the same IsEqualTo call that == makes.
			return !annotationOverrides.IsEqualTo(right);
		}

		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
		public static bool operator ==(AnnotationOverrides left, AnnotationOverrides right)
		{
			return left.IsEqualTo(right);
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

		// Fields
		internal object rotationOverride;

		internal object scaleFactorOverride;

		internal Color colorOverride;

		internal string layerOverride;

		internal string linetypeOverride;

		internal object lineweightOverride;

		/// <summary>
		/// Expression overrides are held as plain strings, and nothing here parses them.
		/// </summary>
		internal string rotationExpressionOverride;

		internal string scaleFactorExpressionOverride;

		internal string colorExpressionOverride;

		internal string layerExpressionOverride;

		internal string linetypeExpressionOverride;

		internal string lineweightExpressionOverride;

		internal string positionExpressionOverride;
	}
}
