namespace SciFiTextbox.My
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    using Microsoft.VisualBasic.ApplicationServices;

    [GeneratedCode("MyTemplate", "11.0.0.0"),
    EditorBrowsable(EditorBrowsableState.Never)]
    internal class MyApplication : ApplicationBase
    {
    }
}
