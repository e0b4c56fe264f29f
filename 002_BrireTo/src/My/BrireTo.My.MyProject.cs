/*
 * Supplies the project's shared Computer and Application objects, each built once as a static
 * read-only field when MyProject is first used and handed out by a static property, so every
 * caller gets the same instance; the registration engine uses them for file-existence checks and
 * the application folder path.
 */
namespace BrireTo.My {
    
    
    /// <summary>
    /// My provides easy access to the Framework and the Computer.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer {
        
        /// <summary>
        /// Calls the base Computer constructor with no extra setup.
        /// </summary>
        [global::System.Diagnostics.DebuggerHidden()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public MyComputer() : 
                base() {
        }
    }
    
    /// <summary>
    /// My provides easy access to the Framework and the Computer.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase {
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        public MyApplication() : 
                base() {
        }
    }

    /// <summary>
    /// My gives the project's Computer and Application.
    /// </summary>
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
    internal sealed class MyProject {
        
        /// <summary>
        /// Created once per process with the static class data; the Computer property returns this
        /// same object on every call.
        /// </summary>
        private static readonly MyComputer computer = new MyComputer();
        
        /// <summary>
        /// Same pattern as computer; Application.Info.DirectoryPath read through it gives the
        /// folder where the engine looks for its .net file.
        /// </summary>
        private static readonly MyApplication application = new MyApplication();
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
        internal static MyComputer Computer {
            get {
                return computer;
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
        internal static MyApplication Application {
            get {
                return application;
            }
        }
    }
}
