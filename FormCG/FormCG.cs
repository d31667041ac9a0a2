using System;
using System.Windows.Forms;
using MLCHARGENLib;

/// <summary>
/// Lists the compositions that the character generator has loaded. The programs keep one instance,
/// set m_pMLCharGen, and show it again and again, so closing it only hides it.
/// </summary>
public partial class FormCG : Form
{
    public CoMLCharGenClass m_pMLCharGen;

    public FormCG()
    {
        InitializeComponent();
    }

    /// <summary>Refreshes the form: the count of loaded compositions.</summary>
    public void UpdateList()
    {
        int nCount = 0;
        if (m_pMLCharGen != null)
            m_pMLCharGen.CompositionsGetCount(out nCount);
        labelCount.Text = "Loaded compositions: " + nCount;
    }

    /// <summary>Fills the list with the loaded compositions: name and description.</summary>
    public void UpdateCompositionsList()
    {
        listViewCompositions.Items.Clear();
        if (m_pMLCharGen == null)
            return;
        int nCount;
        m_pMLCharGen.CompositionsGetCount(out nCount);
        for (int i = 0; i < nCount; i++)
        {
            string sName, sDescription;
            m_pMLCharGen.CompositionsGetByIndex(i, out sName, out sDescription);
            listViewCompositions.Items.Add(sName).SubItems.Add(sDescription);
        }
    }

    private void buttonClose_Click(object sender, EventArgs e)
    {
        Hide();
    }

    private void FormCG_FormClosing(object sender, FormClosingEventArgs e)
    {
        if (e.CloseReason == CloseReason.UserClosing)
        {
            e.Cancel = true;
            Hide();
        }
    }
}
