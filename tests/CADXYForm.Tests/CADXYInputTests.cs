/*
 * Tests the CAD-XY import dialog from start to finish, and tests its parsing helpers directly. The
 * dialog tests call GetCADXYResult or Form1.ShowDialog inside Ui.Run. Ui.Run picks the file in the
 * open-file dialog when there is one, then waits until the preview's count label no longer starts
 * with "0 ". It then sets controls and presses OK or Cancel, and the asserts read the out values
 * or form._sR. The other tests call the static SplitFields, GuessDelimiter, GetFields and
 * IsPlacement on strings, with no form shown.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace CADXYForm.Tests
{
    public class CADXYInputTests
    {
        /// <summary>
        /// The data files are looked up in a data folder beside the test assembly, so they must be
        /// copied to the build output.
        /// </summary>
        static readonly string Data = Path.Combine(Path.GetDirectoryName(typeof(CADXYInputTests).Assembly.Location), "data");
        static readonly string SpaceFile = Path.Combine(Data, "placement_space.txt");

        [Fact]
        public void GetCADXYResultReturnsTheRowsUnitScaleAndPath()
        {
            // Each variable starts at a value the call must overwrite, so every assert shows that
            // its out parameter was really set.
            string[] sA = null; int nUnit = -1, importTag = -1; double dScale = 0; string sPath = null;
            // The steps run in order. The open-file dialog must be answered before the preview
            // appears, and the preview step waits until rows are loaded.
            int result = Ui.Run(() => new CADXYInput().GetCADXYResult(out sA, out nUnit, out dScale, out importTag, out sPath),
                Ui.PickFile(SpaceFile),
                Ui.OnPreview("Import CAD-XY File: ", f =>
                {
                    // The asserts below expect nUnit 1, dScale 2.5 and importTag 1 back after
                    // these choices.
                    Ui.Get<ComboBox>(f, "cbUnit").SelectedIndex = 1;
                    Ui.Get<TextBox>(f, "tbScale").Text = "2.5";
                    Ui.Get<ComboBox>(f, "cbRot").SelectedIndex = 1;
                    Ui.Get<Button>(f, "btOK").PerformClick();
                }));

            // OK returns 1; the cancel test expects 0.
            Assert.Equal(1, result);
            // Each row comes back as eight pipe-joined fields, with coordinates to three decimals.
            Assert.Equal(new[] {
                "C1|1.250|0.500|CAP-100N|C0603|90|T|F01",
                "R1|2.000|0.750|RES-10K|R0603|0|T|F02",
                "U1|3.125|1.500|MCU-32|QFP48|270|B|F03" }, sA);
            Assert.Equal(1, nUnit);
            Assert.Equal(2.5, dScale);
            Assert.Equal(1, importTag);
            Assert.Equal(SpaceFile, sPath);
        }

        [Fact]
        public void CancelOnThePreviewReturnsZeroAndNoRows()
        {
            // sA starts null, so Assert.Empty proves that cancel hands back an empty array rather
            // than leaving it unset.
            string[] sA = null; int nUnit, importTag; double dScale; string sPath;
            int result = Ui.Run(() => new CADXYInput().GetCADXYResult(out sA, out nUnit, out dScale, out importTag, out sPath),
                Ui.PickFile(SpaceFile),
                Ui.OnPreview("Import CAD-XY File: ", f => Ui.Get<Button>(f, "btCancel").PerformClick()));

            Assert.Equal(0, result);
            Assert.Empty(sA);
        }

        [Fact]
        public void CommaFileKeepsQuotedCommasAndEmptyFieldsAndDropsTheHeading()
        {
            // _filepath is set directly, so no open-file dialog appears and Ui.Run gets only the
            // preview step.
            Form1 form = new Form1 { _filepath = Path.Combine(Data, "placement_comma.csv") };
            Ui.Run(() => form.ShowDialog(), Ui.OnPreview("CAD-XY File", f => Ui.Get<Button>(f, "btOK").PerformClick()));

            // The quoted part name keeps its comma, C1's empty last field stays as an empty eighth
            // field, and the heading line yields no row.
            Assert.Equal(new[] {
                "C1|1.250|0.500|CAP 100N, 16V|C0603|90|Top|",
                "R1|2.000|0.750|RES 10K|R0603|0|Bottom|F02" }, form._sR);
        }

        [Fact]
        public void FieldGridAndHeaderLinesChooseWhatIsRead()
        {
            Form1 form = new Form1 { _filepath = SpaceFile };
            Ui.Run(() => form.ShowDialog(), Ui.OnPreview("CAD-XY File", f =>
            {
                DataGridView fields = Ui.Get<DataGridView>(f, "dgvFields");
                fields.Rows[3].Cells[1].Value = "5"; // part id from the package field
                fields.Rows[7].Cells[1].Value = "0"; // no feeder
                // With three header lines the C1 row is no longer read, as the expected rows below
                // show.
                Ui.Get<NumericUpDown>(f, "nudHeader").Value = 3;
                Ui.Get<Button>(f, "btOK").PerformClick();
            }));

            // The part-id and package fields both read the package, and with feeder field 0 the
            // last field is empty.
            Assert.Equal(new[] { "R1|2.000|0.750|R0603|R0603|0|T|", "U1|3.125|1.500|QFP48|QFP48|270|B|" }, form._sR);
        }

        [Fact]
        public void SpaceTakesRunsOfBlanksOtherDelimitersKeepEmptyFields()
        {
            // With a space, runs of blanks and tabs count as one separator and outer blanks give
            // no field; quotes keep an inner space and are removed.
            Assert.Equal(new[] { "C1", "1.5", "R 0603" }, Form1.SplitFields("  C1 \t 1.5   \"R 0603\"  ", ' '));
            // With a comma, empty fields are kept, a trailing one too, and each field is trimmed,
            // so " b c " gives "b c".
            Assert.Equal(new[] { "a", "", "b c", "" }, Form1.SplitFields("a,, b c ,", ','));
            Assert.Equal(new[] { "a;b", "c" }, Form1.SplitFields("\"a;b\";c", ';'));
        }

        [Fact]
        public void DelimiterIsTheOneMostLinesHold()
        {
            // The asserts show the returned index: 0 for space, 1 for comma, 2 for tab.
            Assert.Equal(0, Form1.GuessDelimiter(File.ReadAllLines(SpaceFile)));
            Assert.Equal(1, Form1.GuessDelimiter(File.ReadAllLines(Path.Combine(Data, "placement_comma.csv"))));
            // Two of the three non-empty lines hold tabs and one holds a comma, and the blank line
            // counts for none, so tab wins.
            Assert.Equal(2, Form1.GuessDelimiter(new[] { "R1\t1\t2", "", "R2\t3\t4", "title, 2" }));
        }

        [Fact]
        public void FixedColumnsCutByStartAndWidth()
        {
            // cols are 1-based starts and widths are lengths, and each field is trimmed. Start 4
            // with width 6 cuts " 1.500" to "1.500", while start 0 or start 30, past the line's
            // end, gives "".
            int[] cols = { 1, 4, 10, 0, 30, 0, 0, 0 }, widths = { 3, 6, 6, 9, 5, 0, 0, 0 };
            string[] v = Form1.GetFields("R12 1.500 -2.25", false, ' ', cols, widths);
            Assert.Equal(new[] { "R12", "1.500", "-2.25", "", "", "", "", "" }, v);
            Assert.True(Form1.IsPlacement(v));
            // A heading line whose X and Y fields are not numbers is not a placement.
            Assert.False(Form1.IsPlacement(Form1.GetFields("Ref X Y", true, ' ', new[] { 1, 2, 3 }, new int[3])));
        }
    }
}
