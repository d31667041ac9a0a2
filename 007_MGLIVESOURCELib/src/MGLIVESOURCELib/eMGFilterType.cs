using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	/// <summary>
	/// Members are implicitly 0, 1, 2, so inserting or reordering shifts what the library receives.
	/// </summary>
	[TypeIdentifier("949d5ee5-c20c-4adc-9302-1ab13df47c95", "MGLIVESOURCELib.eMGFilterType")]
	public enum eMGFilterType
	{
		eMGFT_Audio,
		eMGFT_Video,
		eMGFT_Both
	}
}
