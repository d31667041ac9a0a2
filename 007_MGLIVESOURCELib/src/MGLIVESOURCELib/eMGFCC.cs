/*
 * Lists the pixel-format codes; each MGFCC_ member reuses the value of an eMGFCC_ member.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MGLIVESOURCELib
{
	public enum eMGFCC
	{
		eMGFCC_RGB24 = -466162819,
		eMGFCC_RGB32 = -466162818,
		eMGFCC_NoVideo = -1,
		/// <summary>
		/// Has no explicit value, so it is one above NoVideo, which is 0, as is MGFCC_NONE.
		/// </summary>
		eMGFCC_Default,
		eMGFCC_r210 = 808530546,
		eMGFCC_v210 = 808530550,
		eMGFCC_I420 = 808596553,
		eMGFCC_YV12 = 842094169,
		eMGFCC_YUY2 = 844715353,
		eMGFCC_HDYC = 1129923656,
		eMGFCC_YVYU = 1431918169,
		eMGFCC_UYVY = 1498831189,
		eMGFCC_ARGB32 = 2000460480,
		// Other samples' spellings of the same values.
		MGFCC_NONE = eMGFCC_Default,
		/// <summary>
		/// Because values are shared, a switch cannot have a case for both spellings.
		/// </summary>
		MGFCC_UYVY = eMGFCC_UYVY,
		MGFCC_YUY2 = eMGFCC_YUY2,
		MGFCC_RGB24 = eMGFCC_RGB24,
		MGFCC_RGB32 = eMGFCC_RGB32,
		MGFCC_YVYU = eMGFCC_YVYU,
		MGFCC_YV12 = eMGFCC_YV12,
		MGFCC_I420 = eMGFCC_I420,
		MGFCC_HDYC = eMGFCC_HDYC
	}
}
