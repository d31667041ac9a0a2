// Stand-in for the SDK's MLCAPTUREASFLib library: the ASF (WMV/WMA) capture and streaming object.
using System;

namespace MLCAPTUREASFLib
{
    public partial class CoMLCaptureASFClass
    {
    }
}
