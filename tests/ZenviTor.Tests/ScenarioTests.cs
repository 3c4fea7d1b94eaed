/*
 * Tests scenario files written to test.tcs in the test folder and run at once by the NetScenario
 * constructor; the engine base is built first wherever a capture must succeed.
 */
using System.IO;
using Xunit;
using ZenviTor;

namespace ZenviTor.Tests
{
    public class ScenarioTests : EngineFolder
    {
        private NetScenario Run(params string[] lines)
        {
            string file = Path.Combine(dir, "test.tcs");
            File.WriteAllLines(file, lines);
            return new NetScenario(file);
        }

        [Fact]
        public void RunsEachBlockInFileOrder()
        {
            NetTextract.Build();
            // The comment and blank lines are skipped, the ScrollWnd handle is hex without a
            // prefix, and the Top block's trailing bar leaves an empty caption.
            NetScenario scen = Run("# two blocks", "Name=Check", "Type=Text", "", "Block=Edit|ScrollWnd|1A2C0", "Block=Report|Top|WordPadClass|");
            Assert.Equal(0, scen.Status);
            Assert.Equal("Check", scen.pName);
            Assert.Equal("Text", scen.pType);
            Assert.Equal(2, scen.GetResultsCount());
            Assert.Equal("Edit", scen.GetResult(0).pName);
            Assert.Equal("Edit {text}\r\n", scen.GetResult(0).pText);
            Assert.Equal("Report", scen.GetResult(1).pName);
            Assert.Equal("Quarterly report\r\nSales rose 5%\r\n", scen.GetResult(1).pText);
        }

        [Fact]
        public void MissingFileAnswersFileOpenError()
        {
            // The constructor stops at the read failure, so no block runs and no result is kept.
            NetScenario scen = new NetScenario(Path.Combine(dir, "none.tcs"));
            Assert.Equal((int)NetTextractSuccess.NetTextractSuccess_FileOpenError, scen.Status);
            Assert.Equal(0, scen.GetResultsCount());
        }

        [Fact]
        public void LineItCannotReadAnswersFormat()
        {
            NetTextract.Build();
            // A line without '=' fails even after a good Name line; a non-numeric Rect argument
            // and an unknown source kind fail in SetSource.
            Assert.Equal((int)NetTextractSuccess.tsFormat, Run("Name=Bad", "Capture everything").Status);
            Assert.Equal((int)NetTextractSuccess.tsFormat, Run("Block=Corner|Rect|0|0|x|10").Status);
            Assert.Equal((int)NetTextractSuccess.tsFormat, Run("Block=Screen|Everything").Status);
        }

        [Fact]
        public void FirstFailingCaptureStopsTheRun()
        {
            NetTextract.Build();
            NetScenario scen = Run("Block=Screen|Desktop", "Block=Far|Rect|0|0|5000|10", "Block=Gone|Wnd|1234");
            // The desktop block succeeds, the off-screen rectangle stops the run before the third
            // block, and Term's code does not replace that failure.
            Assert.Equal((int)NetTextractSuccess.tsOutOfWindow, scen.Status);
            Assert.Equal(1, scen.GetResultsCount());
        }
    }
}
