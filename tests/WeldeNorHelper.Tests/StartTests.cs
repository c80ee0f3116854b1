/*
 * Recreates what the host reads: it copies the helper assembly into Extensions as WeldeNorWPF.dll
 * and writes a command list naming HelperPlugin. It then calls the builder's GetPlugins2 by
 * reflection and checks the loaded plug-in's name and type.
 */
using System;
using System.Collections.Generic;
using System.IO;
using WeldeNor;
using Xunit;

namespace WeldeNorHelper.Tests
{
    /// <summary>How the host finds the helper: its plug-in command list names WeldeNorWPF.dll,HelperPlugin.</summary>
    public class StartTests
    {
        [Fact]
        public void HostCommandListYieldsTheHelperPluginThoughItsWpfTypesCannotLoad()
        {
            // Reached by reflection because the builder is internal to the assembly that holds
            // GCExtensions.
            Type builder = typeof(GCExtensions).Assembly.GetType("WeldeNor.PluginBuilder");   // internal to the host's side
            string bin = Path.GetDirectoryName(builder.Assembly.Location);
            string ext = Path.Combine(bin, "Extensions");
            Directory.CreateDirectory(ext);
            // Overwrites any earlier copy, so repeated runs don't fail on an existing file.
            File.Copy(typeof(HelperPlugin).Assembly.Location, Path.Combine(ext, "WeldeNorWPF.dll"), true);
            File.WriteAllText(Path.Combine(ext, "HelperCommands.xml"),
                "<Extensions><commandlist><c cmdid=\"35001\" commandcode=\"WeldeNorWPF.dll,HelperPlugin\"/></commandlist></Extensions>");
            var plugins = (Dictionary<int, IGCPlugin>)builder.GetMethod("GetPlugins2").Invoke(null, new object[] { "HelperCommands.xml" });
            Assert.Equal("WeldeNor Helper", plugins[35001].Name);
            Assert.Equal(typeof(HelperPlugin).FullName, plugins[35001].GetType().FullName);
        }
    }
}
