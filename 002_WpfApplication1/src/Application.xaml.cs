/*
 * Switches the interface language at run time by keeping one language dictionary at index 1 of the
 * application's merged resource dictionaries. CurrentLanguage records which language that slot
 * holds, and the fallback language is shown as an empty slot. Startup applies the two-letter code
 * of the current culture.
 */
namespace WpfApplication1 {
    
    
    /// <summary>
    /// Application
    /// </summary>
    public partial class Application : System.Windows.Application {
        
        public const string FallBackLanguage = "en";
        
        public static string CurrentLanguage = FallBackLanguage;

        private void Application_Startup(object sender, System.Windows.StartupEventArgs e)
        {
            ChangeLanguage(System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName);
        }
        
        public static void ChangeLanguage(string NewLanguage)
        {
            // Asking for the current language does nothing, so the slot is never removed or filled
            // twice.
            if (NewLanguage == CurrentLanguage) return;
            if (NewLanguage == FallBackLanguage)
            {
                Application.Current.Resources.MergedDictionaries.RemoveAt(1);
                CurrentLanguage = FallBackLanguage;
            }
            else
            {
                // For example, "fr" resolves to Languages\InterfaceStrings_fr.xaml beside the
                // executable.
                string rd_path = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + @"\Languages\InterfaceStrings_" + NewLanguage + ".xaml";
                if (System.IO.File.Exists(rd_path))
                {
                    try
                    {
                        using System.Xml.XmlReader rd_xml = System.Xml.XmlReader.Create(rd_path);
                        System.Windows.ResourceDictionary rd = (System.Windows.ResourceDictionary)System.Windows.Markup.XamlReader.Load(rd_xml);
                        // This runs only after the parse succeeds, so a bad file keeps the old
                        // dictionary. In the fallback state the slot is empty, so nothing is
                        // removed.
                        if (CurrentLanguage != FallBackLanguage) Application.Current.Resources.MergedDictionaries.RemoveAt(1);
                        Application.Current.Resources.MergedDictionaries.Insert(1, rd);
                        CurrentLanguage = NewLanguage;
                    }
                    catch (System.Exception)
                    {
                    }
                }
            }
        }
    }
}
