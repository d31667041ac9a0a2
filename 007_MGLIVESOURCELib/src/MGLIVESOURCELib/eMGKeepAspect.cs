using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	/// <summary>
	/// Values 0 to 3 follow declaration order, so do not reorder them.
	/// </summary>
	[TypeIdentifier("949d5ee5-c20c-4adc-9302-1ab13df47c95", "MGLIVESOURCELib.eMGKeepAspect")]
	public enum eMGKeepAspect
	{
		eMGKA_Default,
		eMGKA_None,
		eMGKA_LetterBox,
		eMGKA_Crop
	}
}
