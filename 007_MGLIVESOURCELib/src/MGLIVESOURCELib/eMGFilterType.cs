using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	/// <summary>
	/// Members are implicitly 0, 1, 2, so inserting or reordering shifts what the library receives.
	/// </summary>
	public enum eMGFilterType
	{
		eMGFT_Audio,
		eMGFT_Video,
		eMGFT_Both,
		// Other samples' spellings: a character generator is a video effect.
		eMGLS_FT_Effect = eMGFT_Video,
		eMGFilterType_CharGen = eMGFT_Video
	}
}
