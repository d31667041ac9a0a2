/*
 * Lists the aspect modes; default(eMGKeepAspect) is 0, eMGKA_Default, not eMGKA_None.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	public enum eMGKeepAspect
	{
		eMGKA_Default,
		eMGKA_None,
		eMGKA_LetterBox,
		eMGKA_Crop
	}
}
