// Stand-in for the SDK's MGLIVESOURCELib library: the live source as a plain managed class (no COM here).
using System;

namespace MGLIVESOURCELib
{
    public partial class CoMGLiveSourceClass
    {
    }
}
