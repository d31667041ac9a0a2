// Stand-in for the SDK's MGDECKLINKLib library: the keying call as 010 (VB) spells it, a method named
// after the setter of the library's AlphaBlendModeOff.
namespace MGDECKLINKLib
{
    public partial class CoDeckLinkSinkClass
    {
        public void set_AlphaBlendModeOff() { AlphaBlendModeOff(); }
    }
}
