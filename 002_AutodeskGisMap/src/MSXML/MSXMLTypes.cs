/*
 * Declares opaque eight-byte value types, one per native type name, each marked NativeCppClass so
 * managed code can hold and pass the value without members to read it. None has methods or public
 * fields; the single private long is the whole content.
 */
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MSXML;

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXAttributes
{
	/// <summary>
	/// A long is 8 bytes, so the field fills the declared Size exactly and nothing follows it.
	/// </summary>
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXNamespaceManager
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXNamespacePrefixes
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXReaderControl
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXSchemaDeclHandler
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXWriter
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct IMXXMLFilter
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct ISAXAttributes
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct ISAXContentHandler
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct ISAXDTDHandler
{
	private long value;
}

[StructLayout(LayoutKind.Sequential, Size = 8)]
[NativeCppClass]
internal struct ISAXDeclHandler
{
	private long value;
}
