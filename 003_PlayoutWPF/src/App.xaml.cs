using System.Windows;

namespace Playout_WPF
{
	/// <summary>
	/// Interaction logic for App.xaml
	/// </summary>
	public partial class App : Application
	{

	}

	/// <summary>
	/// Describes one video output device. ToString returns only the name, so a list or combo box
	/// bound to these objects shows that name.
	/// </summary>
	class CDeviceInfo 
	{
		/// <summary>
		/// Only the values 0 and 1 have a stated meaning.
		/// </summary>
		public int m_nType;			// 0 = onboard video hardware, 1 = Blackmagic Decklink
		public string m_sDevice;	// Eg, "PCI\VEN_8086&DEV_9A60&SUBSYS_01A21458&REV_03\4&30C9F2C2&0&0010"
		public int m_nOutput;		// Eg, 0 (for primary output)
		public string m_strName;	// Human-readable name
	
		public CDeviceInfo(int _nType, string _sDevice, int _nOutput, string _strName)
		{
			m_nType = _nType;
			m_sDevice = _sDevice;
			m_nOutput = _nOutput;
			m_strName = _strName;
		}

		public override string ToString()
		{
			return m_strName;
		}
	}

}
