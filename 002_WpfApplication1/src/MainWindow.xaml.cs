/*
 * Loads the window's markup on construction. Button1 and Button2 clicks switch to the fallback
 * language or to "fr" through Application.ChangeLanguage.
 */
namespace WpfApplication1 {
    public partial class MainWindow : System.Windows.Window {
        
        public MainWindow() {
            this.InitializeComponent();
        }

        private void Button1_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            Application.ChangeLanguage(Application.FallBackLanguage);
        }

        private void Button2_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            Application.ChangeLanguage("fr");
        }
    }
}
