using System;
using System.Windows.Forms;

namespace DNCView
{
  public partial class frmFeaturesAtPoint : Form
  {
    public frmFeaturesAtPoint()
    {
      InitializeComponent();
    }

    /// <summary>
    /// Reused for repeated queries: Show does nothing to a window already shown, so Activate brings
    /// it to the front.
    /// </summary>
    internal void ShowXml( string title, string xml )
    {
      Text = title;
      tbDetails.Text = AdjustLineEndings( xml );
      this.Show();
      Activate();
    }

    // ENCX xml files have \n linefeeds but .NET expects \r\n.
    // We need to adjust it here in case we want to display it.
    private string AdjustLineEndings( string xml )
    {
      xml = xml.Replace( "\n", "\r\n" );
      return xml;
    }
  }
}
