/*
 * Handles Button3 and Button4 clicks by switching the interface to "es" or "sk" through
 * Application.ChangeLanguage.
 */
namespace WpfApplication1
{
    
    public partial class MainWindow : System.Windows.Window
    {

        private void Button3_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            Application.ChangeLanguage("es");
        }

        private void Button4_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            Application.ChangeLanguage("sk");
        }

    }
}
