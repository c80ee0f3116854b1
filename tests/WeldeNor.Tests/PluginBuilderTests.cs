/*
 * Tests PluginBuilder: how it reads plug-in command lists from an Extensions folder beside its
 * assembly, how it runs a listed command, and its reflection helpers. RecordingPlugin is the
 * plug-in those lists name. Run keeps the app it is given in a static field, and Area returns a
 * product plus an out string, so a test can see what the builder called and passed.
 */
using System;
using System.IO;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>A plug-in the tests load through the command list, as the host loads 003's.</summary>
    public class RecordingPlugin : IGCPlugin
    {
        /// <summary>
        /// Static so a test can read what the last Run received. A test resets it before relying on
        /// it.
        /// </summary>
        public static IGCApp LastApp;
        public string Name { get; set; } = "Recording";
        public void Run(IGCApp iGcApp) { LastApp = iGcApp; }
        public int Area(int w, int h, out string text) { text = w + "x" + h; return w * h; }
    }

    [Collection("Board")]
    public class PluginBuilderTests
    {
        static readonly string Dir = Path.GetDirectoryName(typeof(PluginBuilder).Assembly.Location);

        static string WriteCommands(string name, string commands)
        {
            Directory.CreateDirectory(Path.Combine(Dir, "Extensions"));
            // Each call rewrites the named list file, so a test never reads an earlier test's
            // contents.
            File.WriteAllText(Path.Combine(Dir, "Extensions", name), "<Extensions><commandlist>" + commands + "</commandlist></Extensions>");
            return name;
        }

        [Fact]
        public void CommandListWithDuplicateOrNonNumericIdFails()
        {
            string dup = WriteCommands("dup.xml", "<c cmdid='1' commandcode='a.dll'/><c cmdid='1' commandcode='b.dll'/>");
            string nan = WriteCommands("nan.xml", "<c cmdid='x' commandcode='a.dll'/>");
            // A repeated cmdid, or one that is not a number, makes the whole list fail.
            Assert.Throws<PluginFileException>(() => PluginBuilder.GetPlugins2(dup));
            Assert.Throws<PluginFileException>(() => PluginBuilder.GetPlugins2(nan));
        }

        [Fact]
        public unsafe void ExecutePluginRunsTheListedCommandOnly()
        {
            var builder = new PluginBuilder();
            // The builder was made before this list is read, yet it still finds command 33001
            // below.
            var map = PluginBuilder.GetPlugins2(WriteCommands("ok.xml", "<c cmdid='33001' commandcode='../WeldeNor.Tests.dll,RecordingPlugin'/>"));
            Assert.Equal("Recording", map[33001].Name);
            RecordingPlugin.LastApp = null;

            // An id missing from the list returns false and calls no plug-in.
            Assert.False(builder.ExecutePlugin(null, 33002));
            Assert.Null(RecordingPlugin.LastApp);
            Assert.True(builder.ExecutePlugin(null, 33001));
            // Although null is passed in, Run receives an app that has a document.
            Assert.NotNull(RecordingPlugin.LastApp.GetDocument());
        }

        [Fact]
        public void InvokeMethodReturnsTheIntAndOutValues()
        {
            object[] args = { 3, 4, null };
            Assert.Equal(12, PluginBuilder.InvokeMethod("WeldeNor.Tests.dll", "RecordingPlugin", "Area", args));
            // The out parameter comes back through args[2], as reflection's Invoke writes out
            // values back into the argument array.
            Assert.Equal("3x4", args[2]);
        }

        [Fact]
        public unsafe void LoadRealWinformWithoutTheFormReturnsFalse()
        {
            // A form type missing from the assembly yields false rather than an exception.
            Assert.False(PluginBuilder.LoadRealWinform(typeof(RecordingPlugin).Assembly.Location, "WeldeNor.Tests.NoSuchForm", 0, null));
        }
    }
}
