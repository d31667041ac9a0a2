// Stand-in for the SDK's DVCAPTURELib library: the DV file capture object.
using System;

namespace DVCAPTURELib
{
    public partial class CoDVFileCaptureClass
    {
    }
}
