namespace Talratra.Testplan.SolidWorks {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.4.0.0")]
    internal sealed class DefaultCommonApplication : global::System.Configuration.ApplicationSettingsBase {
        
        private static DefaultCommonApplication defaultInstance = ((DefaultCommonApplication)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new DefaultCommonApplication())));
        
        public static DefaultCommonApplication Default {
            get {
                return defaultInstance;
            }
        }
    }
}
