// The web service URL setting the proxy reads (SUBService's constructor). User-scoped, so the
// setting dialog can change and save it; by default it points at the subscription server
// stand-in on this machine (stubs/SubscriptionServer).
namespace StackBuilderNet.Properties {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.SpecialSettingAttribute(global::System.Configuration.SpecialSetting.WebServiceUrl)]
        [global::System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:47310/SUBService.asmx")]
        public string StackBuilderNet_SbuilderWS_SUBService {
            get {
                return ((string)(this["StackBuilderNet_SbuilderWS_SUBService"]));
            }
            set {
                this["StackBuilderNet_SbuilderWS_SUBService"] = value;
            }
        }
    }
}
