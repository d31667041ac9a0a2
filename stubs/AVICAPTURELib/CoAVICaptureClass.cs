// Stand-in for the SDK's AVICAPTURELib library: the AVI capture object.
using System;

namespace AVICAPTURELib
{
    public partial class CoAVICaptureClass
    {
    }
}
