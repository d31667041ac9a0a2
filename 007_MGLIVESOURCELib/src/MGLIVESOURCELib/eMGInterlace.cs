/*
 * Lists the interlace modes; default(eMGInterlace) is 0, which is eMGI_Default.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	public enum eMGInterlace
	{
		eMGI_Default,
		eMGI_Field1First,
		eMGI_Field2First,
		eMGI_Progressive
	}
}
