/*
 * Finds plugin assemblies listed in XML files beside the running assembly and calls into them,
 * either as IGCPlugin objects or by reflection on a named class and method. GetPlugins and
 * GetPlugins2 read the file through ReadPluginFile or ReadPluginFile2 and turn each entry into a
 * plugin through GetPlugin. ExecutePlugin runs the plugin stored in the static ApppluginMap for a
 * menu ID. The reflection path keeps state across calls: AssemblyReferences holds each loaded
 * assembly by name, and ClassReferences holds one instance per assembly and class pair, so later
 * InvokeMethod calls reuse the same object. LoadRealWinform loads an assembly, creates a named
 * Form type and shows it modally.
 */
namespace MilaRen {
    using System;
    
    
    /// <summary>
    /// Pairs a reflected type with the instance that InvokeMethod calls on; the parameterless
    /// constructor leaves both null.
    /// </summary>
    internal class DynaClassInfo {
        
        public System.Type type;

        public object ClassObject;

        public DynaClassInfo(System.Type t, object c) {
            this.type = t;
            this.ClassObject = c;
        }

        public DynaClassInfo() {
            this.type = default(System.Type);
            this.ClassObject = default(object);
        }
    }
    
    internal class PluginLoadException : System.Exception {
        
        private static string exceptMesg = "Error loading plugin";
    }
    
    internal partial class PluginFileException : System.Exception {
        
        private static string exceptMesg = "Error in plugin file";
    }
    
    internal partial class PluginBuilder {
        
        /// <summary>
        /// Menu-ID-to-plugin map read by ExecutePlugin. It is static, so all PluginBuilder
        /// instances share it.
        /// </summary>
        private static System.Collections.Generic.Dictionary<int, IGCPlugin> ApppluginMap = new System.Collections.Generic.Dictionary<int, IGCPlugin>();
        
        /// <summary>
        /// Maps an assembly name to its loaded Assembly; GetClassReference fills it so that each
        /// name is loaded once.
        /// </summary>
        public static System.Collections.Hashtable AssemblyReferences = new System.Collections.Hashtable();
        
        /// <summary>
        /// The key is the assembly name concatenated with the class name; the value holds the
        /// single instance that InvokeMethod reuses.
        /// </summary>
        public static System.Collections.Hashtable ClassReferences = new System.Collections.Hashtable();

        /// <summary>
        /// Each construction replaces the shared map with an empty one, which drops its entries for
        /// every instance.
        /// </summary>
        public PluginBuilder() {
            ApppluginMap = new System.Collections.Generic.Dictionary<int, IGCPlugin>();
        }

        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public unsafe bool ExecutePlugin(CGC2000Doc* pScribDoc, uint pluginMenuID) {
            if (PluginBuilder.ApppluginMap.ContainsKey(((int)(pluginMenuID)))) {
                MyScribApp app = new MyScribApp(pScribDoc);
                PluginBuilder.ApppluginMap[((int)(pluginMenuID))].Run(app);
                return true;
            }
            return false;
        }
        
        /// <summary>
        /// Reads assembly names from the plugin file in the executing assembly's directory. It adds
        /// GetPlugin's result for each name in file order, without filtering out null results.
        /// </summary>
        public static System.Collections.Generic.List<IGCPlugin> GetPlugins(string pluginFileName) {
            string directory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            System.Collections.Generic.List<string> assemblyNames = PluginBuilder.ReadPluginFile(directory, pluginFileName);
            System.Collections.Generic.List<IGCPlugin> result = new System.Collections.Generic.List<IGCPlugin>();
            int i;
            for (i = 0; (i < assemblyNames.Count); i = (i + 1)) {
                result.Add(PluginBuilder.GetPlugin(directory, assemblyNames[i]));
            }
            return result;
        }
        
        public static System.Collections.Generic.Dictionary<int, IGCPlugin> GetPlugins2(string pluginFileName) {
            string directory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            // Unlike GetPlugins, this method looks in an Extensions subdirectory.
            directory = (directory + "\\Extensions\\");
            System.Collections.Generic.Dictionary<int, string> commands = PluginBuilder.ReadPluginFile2(directory, pluginFileName);
            IGCPlugin plugin;
            System.Collections.Generic.Dictionary<int, IGCPlugin> result = new System.Collections.Generic.Dictionary<int, IGCPlugin>();
            string assemblyName;
            int commandId;
            System.Collections.Generic.KeyValuePair<int, string> entry;
            System.Collections.Generic.Dictionary<int, string>.Enumerator enumerator = commands.GetEnumerator();
            // The do-while guarded by a first MoveNext visits each entry once and does nothing for
            // an empty list. Null plugins are skipped, and Add cannot see a duplicate key because
            // the keys come from a dictionary.
            if (enumerator.MoveNext()) {
                do {
                    entry = enumerator.Current;
                    commandId = entry.Key;
                    assemblyName = entry.Value;
                    plugin = PluginBuilder.GetPlugin(directory, assemblyName);
                    if ((plugin != null)) {
                        result.Add(commandId, plugin);
                    }
                } 
                while (enumerator.MoveNext());
            }
            return result;
        }
        
        /// <summary>
        /// Loads the assembly and creates a new instance on every call, with no caching. A class
        /// matches when its full name ends with a dot plus ClassName, so Foo matches App.Tools.Foo
        /// but neither App.ToolsFoo nor a namespace-less Foo. The first match found is used.
        /// </summary>
        public static object InvokeMethodSlow(string AssemblyName, string ClassName, string MethodName, params object[] args) {
            System.Type[] types = System.Reflection.Assembly.LoadFrom(AssemblyName).GetTypes();
            bool expected = true;
            int i;
            for (i = 0; (i < types.Length); i = (i + 1)) {
                System.Type t = types[i];
                if (t.IsClass == expected) {
                    string separator = ".";
                    if (t.FullName.EndsWith((separator+ClassName))) {
                        object o = System.Activator.CreateInstance(t);
                        return t.InvokeMember(MethodName, System.Reflection.BindingFlags.InvokeMethod, ((System.Reflection.Binder)(default(System.Reflection.Binder))), o, args);
                    }
                }
            }
            // Reached only when no class in the assembly matches.
            throw new System.Exception("could not invoke method");
        }
        
        private static object InvokeMethod(DynaClassInfo ci, string MethodName, params object[] args) {
            // OptionalParamBinding lets the caller omit trailing optional parameters of the target
            // method; the call is made on the cached instance in ci.
            return ci.type.InvokeMember(MethodName, ((System.Reflection.BindingFlags)((System.Reflection.BindingFlags.InvokeMethod | System.Reflection.BindingFlags.OptionalParamBinding))), ((System.Reflection.Binder)(default(System.Reflection.Binder))), ci.ClassObject, args);
        }
        
        /// <summary>
        /// A null result, as from a void method, maps to 0. Any other result must be a boxed int; a
        /// boxed long, for example, throws InvalidCastException when unboxed.
        /// </summary>
        public static int InvokeMethod(string AssemblyName, string ClassName, string MethodName, params object[] args) {
            object returned = PluginBuilder.InvokeMethod(PluginBuilder.GetClassReference(AssemblyName, ClassName), MethodName, args);
            int result;
            if ((returned == null)) {
                result = 0;
            }
            else {
                result = ((int)(returned));
            }
            return result;
        }
        
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public static unsafe bool LoadRealWinform(string msdllpath, string msFormName, int HWDParent, tagRECT* pRct) {
            string dllPath;
            if (System.String.IsNullOrWhiteSpace(msdllpath)) {
                dllPath = "C:\\GC2010\\Debug\\ExtensionsA\\winformEbd.dll";
            }
            else {
                dllPath = msdllpath;
            }
            System.Reflection.Assembly a = default(System.Reflection.Assembly);
            if (System.String.IsNullOrWhiteSpace(msdllpath)) {
                a = System.Reflection.Assembly.LoadFile(dllPath);
            }
            else {
                a = System.Reflection.Assembly.LoadFile(dllPath);
            }
            string formName;
            if (System.String.IsNullOrWhiteSpace(msFormName)) {
                formName = " winformEbd.UserControl1";
            }
            else {
                formName = msFormName;
            }
            // An unknown type name gives a null type and the method returns false. A type that is
            // not a Form throws on the cast instead.
            System.Type t = a.GetType(formName);
            if ((t == null)) {
                return false;
            }
            System.Windows.Forms.Form o = ((System.Windows.Forms.Form)(System.Activator.CreateInstance(t)));
            // A nonzero handle is resolved to a control in this process, which becomes the
            // dialog's owner. ShowDialog blocks until the form closes, so true is returned only
            // afterwards.
            if ((HWDParent != 0)) {
                System.Windows.Forms.IWin32Window owner = System.Windows.Forms.Control.FromHandle(new System.IntPtr(HWDParent));
                o.ShowDialog(owner);
            }
            else {
                o.ShowDialog();
            }
            return true;
        }
        
        /// <summary>
        /// Returns the Assembly attribute of each /Plugins/Plugin element in document order; a null
        /// directory uses the file name as given. Any failure, including a missing file or a Plugin
        /// element without an Assembly attribute, is rethrown as PluginFileException with the
        /// original as the inner exception.
        /// </summary>
        private static System.Collections.Generic.List<string> ReadPluginFile(string pluginFilePath, string pluginFileName) {
            string filePath;
            if ((pluginFilePath != null)) {
                filePath = System.IO.Path.Combine(pluginFilePath, pluginFileName);
            }
            else {
                filePath = pluginFileName;
            }
            System.Xml.XmlTextReader textReader = null;
            System.Collections.Generic.List<string> result = new System.Collections.Generic.List<string>();
            try {
                textReader = new System.Xml.XmlTextReader(filePath);
                // With DTDs prohibited, a file that contains a DOCTYPE fails to load, and the
                // catch below reports it.
                textReader.DtdProcessing = System.Xml.DtdProcessing.Prohibit;
                System.Xml.XmlDocument document = new System.Xml.XmlDocument();
                document.Load(textReader);
                string xpath = "/Plugins/Plugin";
                System.Collections.IEnumerator enumerator = document.DocumentElement.SelectNodes(xpath).GetEnumerator();
                while (enumerator.MoveNext()) {
                    System.Xml.XmlNode node = enumerator.Current as System.Xml.XmlNode;
                    string attributeName = "Assembly";
                    System.Xml.XmlAttribute attribute = node.Attributes[attributeName];
                    result.Add(attribute.Value);
                }
            }
            catch (System.Exception ex) {
                throw new PluginFileException("Failed to load XML plugin data file.", ex);
            }
            finally {
                // The reader is closed whether the read succeeded or failed.
                if ((textReader != null)) {
                    textReader.Close();
                }
            }
            return result;
        }
        
        /// <summary>
        /// Maps each child of the first commandlist element from its cmdid, parsed as an int, to
        /// its commandcode value. A missing commandlist element or attribute, a non-numeric cmdid,
        /// or a repeated cmdid each throws, and is rethrown as PluginFileException.
        /// </summary>
        private static System.Collections.Generic.Dictionary<int, string> ReadPluginFile2(string pluginFilePath, string pluginFileName) {
            string filePath;
            if ((pluginFilePath != null)) {
                filePath = System.IO.Path.Combine(pluginFilePath, pluginFileName);
            }
            else {
                filePath = pluginFileName;
            }
            System.Xml.XmlTextReader textReader = null;
            System.Collections.Generic.Dictionary<int, string> result = new System.Collections.Generic.Dictionary<int, string>();
            try {
                textReader = new System.Xml.XmlTextReader(filePath);
                textReader.DtdProcessing = System.Xml.DtdProcessing.Prohibit;
                System.Xml.XmlDocument document = new System.Xml.XmlDocument();
                document.Load(textReader);
                string tagName = "commandlist";
                System.Collections.IEnumerator enumerator = document.DocumentElement.GetElementsByTagName(tagName).Item(0).ChildNodes.GetEnumerator();
                while (enumerator.MoveNext()) {
                    System.Xml.XmlNode node = enumerator.Current as System.Xml.XmlNode;
                    string idName = "cmdid";
                    System.Xml.XmlAttribute idAttribute = node.Attributes[idName];
                    string codeName = "commandcode";
                    System.Xml.XmlAttribute codeAttribute = node.Attributes[codeName];
                    int commandId = System.Convert.ToInt32(idAttribute.Value);
                    result.Add(commandId, codeAttribute.Value);
                }
            }
            catch (System.Exception ex) {
                throw new PluginFileException("Failed to load XML plugin data file.", ex);
            }
            finally {
                if ((textReader != null)) {
                    textReader.Close();
                }
            }
            return result;
        }
        
        /// <summary>
        /// Returns the cached entry for AssemblyName plus ClassName when one exists. Otherwise it
        /// loads the assembly once from the executing assembly's directory and finds the first
        /// class whose full name ends with a dot plus ClassName. It then creates one instance
        /// through that class's parameterless constructor and caches it. When no class matches, it
        /// throws and caches nothing, so each later call searches again, while the loaded assembly
        /// stays cached.
        /// </summary>
        private static DynaClassInfo GetClassReference(string AssemblyName, string ClassName) {
            string assemblyPath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), AssemblyName);
            bool expected = true;
            if ((PluginBuilder.ClassReferences.ContainsKey((AssemblyName+ClassName))
                        == expected)) {
                return ((DynaClassInfo)(PluginBuilder.ClassReferences[(AssemblyName+ClassName)]));
            }
            if (!PluginBuilder.AssemblyReferences.ContainsKey(AssemblyName)) {
                System.Reflection.Assembly a = System.Reflection.Assembly.LoadFrom(assemblyPath);
                PluginBuilder.AssemblyReferences.Add(AssemblyName, a);
            }
            System.Reflection.Assembly assemblyReference = ((System.Reflection.Assembly)(PluginBuilder.AssemblyReferences[AssemblyName]));
            if ((assemblyReference != null)) {
                System.Type[] types = assemblyReference.GetTypes();
                int i;
                for (i = 0; (i < types.Length); i = (i + 1)) {
                    System.Type t = types[i];
                    if (t.IsClass == expected) {
                        string separator = ".";
                        if (t.FullName.EndsWith((separator+ClassName))) {
                            DynaClassInfo ci = new DynaClassInfo(t, System.Activator.CreateInstance(t));
                            PluginBuilder.ClassReferences.Add((AssemblyName+ClassName), ci);
                            return ci;
                        }
                    }
                }
            }
            throw new System.Exception("could not instantiate class");
        }
    }
}
