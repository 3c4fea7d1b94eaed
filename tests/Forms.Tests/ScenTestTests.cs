/*
 * Drives the scenario form: picking a .tcs file through its open dialog fills the file box, and
 * running one writes either the execution error code or the scenario's name, type and each block's
 * captured text into the results box.
 */
using System.IO;
using System.Windows.Forms;
using ScenarioTestNET;
using Xunit;
using ZenviTor;

namespace Forms.Tests
{
    public class ScenTestTests : FormDriver
    {
        public ScenTestTests()
        {
            Form = new FormScenTest();
            Form.Show();
        }

        [Fact]
        public void PicksScenarioFile()
        {
            string file = Path.Combine(Dir, "a.tcs");
            File.WriteAllText(file, "Name=A\n");
            Answer(() => Click("buttonOpen"), file);
            Assert.Equal(file, Get<TextBox>("textScenFile").Text);
        }

        [Fact]
        public void ExecutesScenario()
        {
            TextBox results = Get<TextBox>("textResults");
            Assert.Equal(new[] { "Please select scenario file!" }, Answer(() => Click("buttonExec")));

            string file = Path.Combine(Dir, "a.tcs");
            // The block splits into Edit, Deep, Edit and an empty caption, so it looks deep for a
            // window of class Edit alone.
            File.WriteAllText(file, "Name=Edit only\nType=Text\nBlock=Edit|Deep|Edit|\n");
            Get<TextBox>("textScenFile").Text = file;
            Click("buttonExec");
            // No font pattern base exists yet in this test's folder, so the run reports that code.
            Assert.Equal("Scenario execution error: " + (int)NetTextractSuccess.tsBaseNotFound, results.Text);

            NetTextract.Build();
            Click("buttonExec");
            Assert.Equal("Scenario=Edit only\r\nScenario Type=Text\r\nCaptured Text:\r\nEdit:\r\nEdit {text}\r\n\r\n", results.Text);
        }
    }
}
