/*
 * Groups width, height, aspect-ratio parts, frame rate, an MGPLAYOUTLib interlace mode and a name,
 * all stored as given.
 */
namespace SeamlessPlayback2
{
    public class CResInfo
    {
        public int m_nWidth;
        public int m_nHeight;
        public short m_nAspectX;
        public short m_nAspectY;
        public MGPLAYOUTLib.eMGInterlace m_eInterlace;
        public double m_dblFrameRate;
        public string m_strName;

        /// <summary>
        /// Frame rate comes before interlace mode here, unlike the field order, so callers must
        /// pass them in this order.
        /// </summary>
        public CResInfo(int _nWidth, int _nHeight, short _nAspectX, short _nAspectY, 
            double _dblFrameRate, MGPLAYOUTLib.eMGInterlace _eInterlace, string _strName)
        {
            m_nWidth = _nWidth;
            m_nHeight = _nHeight;
            m_nAspectX = _nAspectX;
            m_nAspectY = _nAspectY;
            m_dblFrameRate = _dblFrameRate;
            m_eInterlace = _eInterlace;
            m_strName = _strName;
        }

        /// <summary>
        /// Returns only the name, not the numeric values.
        /// </summary>
        public override string ToString()
        {
            return m_strName;
        }
    }
}
