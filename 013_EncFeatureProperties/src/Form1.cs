#pragma warning disable CS8625 // Cannot convert null literal to non-nullable reference type.
using System.Windows.Forms;

namespace EncFeatureProperties
{
    public partial class Form1 : Form
    {
        public Form1()
        {
            // Creates the controls and hooks up the list-selection and folder-button handlers.
            InitializeComponent();
        }
    }
}
#pragma warning restore CS8625 // Cannot convert null literal to non-nullable reference type.
