/*
 * Holds a device's type, device string, output number and name, all copied unchanged from the
 * constructor arguments.
 */
namespace SeamlessPlayback2
{
    public class CDeviceInfo
    {
        public int m_nType;
        public string m_sDevice;
        public int m_nOutput;
        public string m_strName;

        public CDeviceInfo(int _nType, string _sDevice, int _nOutput, string _strName)
        {
            m_nType = _nType;
            m_sDevice = _sDevice;
            m_nOutput = _nOutput;
            m_strName = _strName;
        }
        /// <summary>
        /// Returns only the name, so text shown through ToString leaves out the other three fields.
        /// </summary>
        public override string ToString()
        {
            return m_strName;
        }
    }
}
