namespace My
{
    /// <summary>
    /// Application类
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {

        [global::System.Diagnostics.DebuggerNonUserCode()]
        public MyApplication()
        {
        }

    }
}
