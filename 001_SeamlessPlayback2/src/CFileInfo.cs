/*
 * Pairs an index with an integer preview handle, both stored as given and left publicly writable.
 */
namespace SeamlessPlayback2
{
    class CFileInfo
    {
        public int m_nIndex;
        public int m_nPreviewHandle;

        public CFileInfo(int _nIndex, int _nPreviewHandle)
        {
            m_nIndex = _nIndex;
            m_nPreviewHandle = _nPreviewHandle;
        }
    }
}
