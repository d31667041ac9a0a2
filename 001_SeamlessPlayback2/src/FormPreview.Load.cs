using System;

using mgCore = MGCORELib;

namespace SeamlessPlayback2
{
	public partial class FormPreview
	{
		/// <summary>
		/// Creates the preview object, joins its events, lists the deinterlace modes and the output
		/// devices, then connects it to m_pMGSrcObject and starts it.
		/// </summary>
		private void FormPreview_Load(object sender, EventArgs e)
		{
			m_objMGPreview = new mgCore.CoMGPreviewClass();
			m_objMGPreview.OnEvent += m_objMGPreview_OnEvent;

			comboBoxDI.Items.Clear();
			foreach (mgCore.eMGPreviewDeinterlace eMode in Enum.GetValues(typeof(mgCore.eMGPreviewDeinterlace)))
				comboBoxDI.Items.Add(eMode);

			FillDeviceList();
			InitPreview();
		}
	}
}
