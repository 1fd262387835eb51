using System.Windows.Forms;

namespace SxS.Core
{
    /// <summary>
    /// The application's start-up settings, as newer Windows Forms projects generate them: visual
    /// styles on, GDI+ compatible text rendering off.
    /// </summary>
    internal static class ApplicationConfiguration
    {
        public static void Initialize()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
        }
    }
}
