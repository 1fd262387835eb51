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

            // Opens the SENC of the settings; the cells list is filled when the catalogue
            // observer reports the opened SENC.
            _lib = new ENCX.LibraryClass();
            _lib.Construct("", "");
            _manager = new ENCX.S57ManagerClass();
            _catNotify = new ENCX.S57CatalogueObserverClass();
            _catNotify.Register(_manager);
            _catNotify.OnChanged += OnCellsChanged;
            BuildCellsList(SencPath());
        }
    }
}
#pragma warning restore CS8625 // Cannot convert null literal to non-nullable reference type.
