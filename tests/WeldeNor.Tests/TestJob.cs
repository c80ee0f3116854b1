using System.IO;
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Loads a fresh copy of the sample job into the host stand-in's board document.</summary>
    public static class TestJob
    {
        public static Board Load()
        {
            return Board.Load(Path.Combine(Path.GetDirectoryName(typeof(TestJob).Assembly.Location), "sample.xml"));
        }
    }

    /// <summary>Test classes sharing the board document run one at a time.</summary>
    [CollectionDefinition("Board", DisableParallelization = true)]
    public class BoardCollection
    {
    }
}
