/*
 * Loads plug-in classes from assemblies listed in XML files and runs them, and provides reflection
 * helpers that call methods on classes found by name. GetPlugins2 reads cmdid/commandcode pairs
 * from the Extensions folder beside the executing assembly. It creates one IGCPlugin per entry and
 * stores the result in the static map that ExecutePlugin looks up by menu ID. GetPlugins reads a
 * flat /Plugins/Plugin list and only returns what it loads. InvokeMethod caches assemblies and
 * created instances in two static hashtables, while InvokeMethodSlow loads and instantiates anew
 * on each call.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Xml;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Host")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("WeldeNor.Tests")]

namespace WeldeNor
{
    partial class PluginBuilder
    {
        /// <summary>
        /// The map is static, so constructing a PluginBuilder discards commands that any earlier
        /// GetPlugins2 call loaded.
        /// </summary>
        public PluginBuilder()
        {
            ApppluginMap = new Dictionary<int, IGCPlugin>();
        }
        /// <summary>
        /// Maps a menu command ID to a plug-in instance. GetPlugins2 replaces it wholesale and
        /// ExecutePlugin reads it.
        /// </summary>
        static Dictionary<int, IGCPlugin> ApppluginMap = new Dictionary<int, IGCPlugin>();
        /// <summary>
        /// Maps an assembly file name to its loaded Assembly. GetClassReference fills it, so each
        /// file is loaded only once.
        /// </summary>
        static public Hashtable AssemblyReferences = new Hashtable();
        /// <summary>
        /// Keys are the assembly name joined directly to the class name, e.g. "A.dll" and "Calc"
        /// give "A.dllCalc". Each entry holds the type and the single instance that InvokeMethod
        /// calls.
        /// </summary>
        static public Hashtable ClassReferences = new Hashtable();

        /// <summary>
        /// Returns false when no plug-in is registered for the ID. Otherwise it runs the plug-in
        /// synchronously and returns true once Run returns.
        /// </summary>
        unsafe public bool ExecutePlugin(CGC2000Doc* pScribDoc, uint pluginMenuID)
        {
            if (ApppluginMap.ContainsKey((int)pluginMenuID))
            {
                var APP = new MyScribApp(pScribDoc);
                // A fresh MyScribApp is built on each call, so a pen colour a plug-in sets does
                // not carry over to its next run.
                ApppluginMap[(int)pluginMenuID].Run(APP);
                return true;
            }
            return false;
        }

        static public List<IGCPlugin> GetPlugins(string pluginFileName)
        {
            // The plug-in file and its assemblies are looked up in the executing assembly's
            // directory, not the working directory.
            string pluginFilePath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            List<string> metaData = ReadPluginFile(pluginFilePath, pluginFileName);
            List<IGCPlugin> plugins = new List<IGCPlugin>();
            int i = 0;
            while (i < metaData.Count)
            {
                string assemblyFile = metaData[i];
                // GetPlugin may return null, and that null is added as is, so the list keeps one
                // entry per Plugin element in file order.
                plugins.Add(GetPlugin(pluginFilePath, assemblyFile));
                i++;
            }
            return plugins;
        }
        static public Dictionary<int, IGCPlugin> GetPlugins2(string pluginFileName)
        {
            string pluginFilePath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);

            // Unlike GetPlugins, this looks in an Extensions subfolder. The trailing separator
            // comes before Path.Combine appends the file names.
            pluginFilePath = pluginFilePath + "\\Extensions\\";

            Dictionary<int, string> commandList = ReadPluginFile2(pluginFilePath, pluginFileName);

            Dictionary<int, IGCPlugin> pluginsDict2 = new Dictionary<int, IGCPlugin>();

            foreach (var par in commandList)
            {
                int cmdid = par.Key;
                string assemblyFile = par.Value;
                var PP = GetPlugin(pluginFilePath, assemblyFile);
                // Entries whose assembly holds no matching plug-in class are dropped instead of
                // being stored as null, so ExecutePlugin returns false for their IDs.
                if (PP != null)
                {
                    // Keys come from a dictionary, so Add cannot meet a duplicate here.
                    pluginsDict2.Add(cmdid, PP);
                }

            }

            // The loaded commands become the map ExecutePlugin runs.
            ApppluginMap = pluginsDict2;
            return pluginsDict2;
        }

        /// <summary>
        /// A new instance of the plug-in class in the assembly; null when it holds none. The
        /// command code is the assembly file, optionally followed by ",ClassName" to pick one of
        /// several plug-ins, matched as GetClassReference matches names.
        /// </summary>
        static IGCPlugin GetPlugin(string pluginFilePath, string assemblyFile)
        {
            // For example, "Draw.dll, Shapes.Circle" gives code[0] "Draw.dll" and code[1] "
            // Shapes.Circle". After trimming, the class's full name must end in ".Shapes.Circle".
            // Any parts after the second comma are ignored.
            string[] code = assemblyFile.Split(',');
            // A missing or unloadable file throws here and nothing in this class catches it, so
            // one bad entry stops GetPlugins or GetPlugins2 entirely.
            Assembly assembly = Assembly.LoadFrom(Path.Combine(pluginFilePath, code[0].Trim()));
            Type[] types;
            try
            {
                types = assembly.GetTypes();
            }
            catch (ReflectionTypeLoadException ex)
            {
                // Types that need an assembly this runtime lacks (WPF under Mono) are left out;
                // the plug-in classes among the others still load.
                types = Array.FindAll(ex.Types, t => t != null);
            }
            // The first match in GetTypes order wins. With no class name given, an assembly
            // holding several plug-ins yields whichever is listed first.
            foreach (Type type in types)
            {
                if (type.IsClass && !type.IsAbstract && typeof(IGCPlugin).IsAssignableFrom(type)
                    && (code.Length < 2 || type.FullName.EndsWith("." + code[1].Trim())))
                {
                    // The class needs a public parameterless constructor, and each GetPlugin call
                    // creates a new instance.
                    return (IGCPlugin)Activator.CreateInstance(type);
                }
            }
            return null;
        }

        /// <summary>
        /// The one-byte bool marshalling suits native callers. The method loads a DLL by path,
        /// creates the named type as a Form and shows it modally, returning false only when the
        /// type is not found.
        /// </summary>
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
            // Assembly.GetType returns null for an unknown name, which gives the false result
            // below. A type that is not a Form fails at the cast instead.
            System.Type t = a.GetType(formName);
            if ((t == null)) {
                return false;
            }
            System.Windows.Forms.Form o = ((System.Windows.Forms.Form)(System.Activator.CreateInstance(t)));
            if ((HWDParent != 0)) {
                // Control.FromHandle finds only windows that Windows Forms created in this
                // process. For any other handle it returns null and the dialog is shown without an
                // owner.
                System.Windows.Forms.IWin32Window owner = System.Windows.Forms.Control.FromHandle(new System.IntPtr(HWDParent));
                // ShowDialog blocks until the form closes, so the method returns only afterwards.
                o.ShowDialog(owner);
            }
            else {
                o.ShowDialog();
            }
            return true;
        }

        /// <summary>
        /// Creates the first class whose full name ends in "." plus ClassName and calls MethodName
        /// on it. Nothing is cached, and it throws when no class matches.
        /// </summary>
        static public object InvokeMethodSlow(string AssemblyName, string ClassName, string MethodName, params object[] args)
        {
            Assembly newAssemby = Assembly.LoadFrom(AssemblyName);
            foreach (Type type in newAssemby.GetTypes())
            {
                if (type.IsClass == true)
                {
                    if (type.FullName.EndsWith("." + ClassName))
                    {
                        object ClassObject = null;
                        ClassObject = Activator.CreateInstance(type);
                        // OptionalParamBinding is not set here, unlike in InvokeMethod, so args
                        // must supply every parameter. The method's return value is passed back,
                        // null for void.
                        return type.InvokeMember(MethodName, BindingFlags.InvokeMethod, null, ClassObject, args);
                    }
                }
            }
            throw (new Exception("could not invoke method"));
        }
        /// <summary>
        /// OptionalParamBinding lets args leave out trailing optional parameters, which then take
        /// their default values.
        /// </summary>
        static object InvokeMethod(DynaClassInfo ci, string MethodName, params object[] args)
        {
            return ci.type.InvokeMember(MethodName, BindingFlags.InvokeMethod | BindingFlags.OptionalParamBinding, null, ci.ClassObject, args);
        }
        /// <summary>
        /// Calls go to the cached instance, so state kept in the target object lasts between calls.
        /// A null result becomes 0, and any other result must be a boxed Int32 or the unboxing cast
        /// throws; a boxed long 5, for example, fails.
        /// </summary>
        static public int InvokeMethod(string AssemblyName, string ClassName, string MethodName, params object[] args)
        {

            var RES = InvokeMethod(GetClassReference(AssemblyName, ClassName), MethodName, args);
            if (RES == null)
            {
                return 0;
            }

            return (Int32)RES;
        }

        /// <summary>
        /// Reads the Assembly attribute of each Plugin element directly under a Plugins root, in
        /// document order. A null pluginFilePath means pluginFileName is used as given.
        /// </summary>
        static List<string> ReadPluginFile(string pluginFilePath, string pluginFileName)
        {
            XmlTextReader XTR = null;

            string dataPathName;
            if (pluginFilePath != null)
            {
                dataPathName = Path.Combine(pluginFilePath, pluginFileName);
            }
            else
            {
                dataPathName = pluginFileName;
            }

            List<string> plugins = new List<string>();
            try
            {
                XTR = new XmlTextReader(dataPathName);
                // A null resolver stops the reader from fetching external DTDs or entities that
                // the file references.
                XTR.XmlResolver = null;
                XmlDocument xd = new XmlDocument();
                xd.Load(XTR);

                foreach (XmlNode item in xd.DocumentElement.SelectNodes("/Plugins/Plugin"))
                {
                    string s = "Assembly";
                    XmlAttribute cmdid = item.Attributes[s];

                    // A Plugin element without an Assembly attribute fails here. Like any read or
                    // parse failure, it is rethrown below as PluginFileException with the cause
                    // inside.
                    plugins.Add(cmdid.Value);
                }

            }
            catch (Exception exc)
            {
                throw new PluginFileException("Failed to load XML plugin data file.", exc);
            }
            finally
            {
                // Runs on both success and failure, so the file handle is released even when the
                // exception is rethrown.
                if (XTR != null) XTR.Close();
            }

            return plugins;
        }

        /// <summary>
        /// Uses the first commandlist element anywhere in the document and reads both attributes
        /// from each child node. For example, an element with cmdid="32771" and
        /// commandcode="Draw.dll,Circle" maps 32771 to "Draw.dll,Circle".
        /// </summary>
        static Dictionary<int, string> ReadPluginFile2(string pluginFilePath, string pluginFileName)
        {

            XmlTextReader XTR = null;
            string dataPathName;
            if (pluginFilePath != null)
            {
                dataPathName = Path.Combine(pluginFilePath, pluginFileName);
            }
            else
            {
                dataPathName = pluginFileName;
            }


            Dictionary<int, string> pluginsDict2 = new Dictionary<int, string>();
            try
            {
                XTR = new XmlTextReader(dataPathName);
                XTR.XmlResolver = null;
                XmlDocument xd = new XmlDocument();
                xd.Load(XTR);
                string s = "commandlist";
                // A missing commandlist, or a child node (a comment included) without both
                // attributes, fails here and surfaces as PluginFileException.
                foreach (XmlNode item in xd.DocumentElement.GetElementsByTagName(s).Item(0).ChildNodes)
                {
                    string r = "cmdid";
                    string p = "commandcode";
                    XmlAttribute cmdid = item.Attributes[r];
                    XmlAttribute cmdcode = item.Attributes[p];

                    // Negative numbers are accepted. A non-numeric value, one beyond Int32 range
                    // such as "99999999999", or a repeated cmdid throws, and the failure is
                    // wrapped as PluginFileException.
                    int key = Convert.ToInt32(cmdid.Value);
                    pluginsDict2.Add(key, cmdcode.Value);
                }
            }
            catch (Exception exc)
            {
                throw new PluginFileException("Failed to load XML plugin data file.", exc);
            }
            finally
            {
                if (XTR != null) XTR.Close();
            }

            return pluginsDict2;
        }


        /// <summary>
        /// Returns the cached type and instance for the name pair. Otherwise it loads the assembly
        /// from the executing assembly's directory (once per name), instantiates the first class
        /// whose full name ends in "." plus ClassName, caches that and returns it.
        /// </summary>
        static DynaClassInfo GetClassReference(string AssemblyName, string ClassName)
        {
            if (ClassReferences.ContainsKey(AssemblyName + ClassName) == true)
            {
                return (DynaClassInfo)ClassReferences[AssemblyName + ClassName];
            }
            else
            {
                if (AssemblyReferences.ContainsKey(AssemblyName) == false)
                {
                    String fullExePath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                    String assemblyPath = Path.Combine(fullExePath, AssemblyName);


                    Assembly newAssemby = Assembly.LoadFrom(assemblyPath);
                    AssemblyReferences.Add(AssemblyName, newAssemby);
                }


                Assembly tmpAssemby = (Assembly)AssemblyReferences[AssemblyName];

                if (tmpAssemby != null)
                {

                    foreach (Type type in tmpAssemby.GetTypes())
                    {
                        if (type.IsClass == true)
                        {
                            if (type.FullName.EndsWith("." + ClassName))
                            {
                                // The instance is created once and reused by every later call, so
                                // the class needs a public parameterless constructor.
                                var rv = new DynaClassInfo(type, Activator.CreateInstance(type));
                                ClassReferences.Add(AssemblyName + ClassName, rv);
                                return rv;
                            }
                        }
                    }
                }
            }
            // Reached when no class matches. The assembly stays cached but nothing is added to
            // ClassReferences, so a later call scans the types again.
            throw (new Exception("could not instantiate class"));
        }



    }
}
