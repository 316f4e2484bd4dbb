/*
 * Holds one shared settings object, created when the class initializes and reached only through
 * Default.
 */
namespace SciFiTextbox.My
{
    using System.CodeDom.Compiler;
    using System.Configuration;
    using System.Runtime.CompilerServices;

    [CompilerGenerated,
    GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0")]
    internal sealed partial class MySettings : ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized returns a thread-safe wrapper from the settings base class, so reads and
        /// writes from several threads go through it one at a time.
        /// </summary>
        private static MySettings defaultInstance = (MySettings)Synchronized(new MySettings());

        internal static MySettings Default
        {
            get
            {
                return defaultInstance;
            }
        }
    }
}
