using System.ComponentModel;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Applies a form's resources again in another language.
    /// </summary>
    public class FormLanguageSwitchSingleton
    {
        public static FormLanguageSwitchSingleton Instance { get; } = new FormLanguageSwitchSingleton();

        public void ChangeLanguage(Form form, CultureInfo culture)
        {
            Thread.CurrentThread.CurrentUICulture = culture;
            ComponentResourceManager resources = new ComponentResourceManager(form.GetType());
            resources.ApplyResources(form, "$this", culture);
            ApplyResources(resources, form.Controls, culture);
        }

        private void ApplyResources(ComponentResourceManager resources, Control.ControlCollection controls, CultureInfo culture)
        {
            foreach (Control control in controls)
            {
                resources.ApplyResources(control, control.Name, culture);
                ApplyResources(resources, control.Controls, culture);
            }
        }
    }
}
