/*
 * Drives the table dialogs that GCMForm opens and checks the int[] each one returns. Fill writes
 * range/value rows into the dialog's grid and its default box, and Ui.Run plays the steps. Expect
 * builds the table a test should get from a default and inclusive runs of slots. Together the
 * tests fix the parsing rules: half-open pixel ranges, inclusive gray ranges, overlap reports,
 * refused numbers and skipped overflowing ranges. Parallel runs are turned off for the assembly
 * because these tests share Application.OpenForms.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ObdeMex.Tests
{
    /// <summary>
    /// The table dialogs as the host opens them through GCMForm: pixel (GetSUZSetting), gray level
    /// (ShowGCForm 2) and the newer gray-level key (ShowGCForm 1).
    /// </summary>
    public class TableTests
    {
        /// <summary>
        /// Fills size slots with def, then overwrites each run from..to with both ends included;
        /// Expect(999, 2, (3, 5, 7)) gives slots 3, 4 and 5 the value 7 and every other slot 2.
        /// </summary>
        static int[] Expect(int size, int def, params (int from, int to, int val)[] runs)
        {
            var t = Enumerable.Repeat(def, size).ToArray();
            foreach (var r in runs) for (int k = r.from; k <= r.to; k++) t[k] = r.val;
            return t;
        }

        static void Fill(Form f, string def, params string[] cells)
        {
            // Form2, the key dialog, keeps its rows in dataGridView1 and Form1 keeps them in
            // dataGridView2; cells alternate range and value, two per row.
            f.Rows(f.Name == "Form2" ? "dataGridView1" : "dataGridView2", cells);
            f.Get<TextBox>("textBox1").Text = def;
        }

        [Fact]
        public void PixelTable_IsBuiltFromHalfOpenRanges_AfterSavingAndLoadingASettingsFile()
        {
            // A fresh name in the temp folder, so the saved file holds only what this test writes.
            string file = Path.Combine(Path.GetTempPath(), "obdemex_" + Guid.NewGuid().ToString("N") + ".txt");
            int[] table = null;
            // The steps save the rows to the file, clear the grid and set the default to 0, load
            // the file back, and confirm. The returned table therefore reflects the loaded rows,
            // not the typed ones.
            int ok = Ui.Run(() => new GCMForm().GetSUZSetting(null, out table),
                Ui.On("Form1", f => { Fill(f, "2", "3-6", "7", "8-10", "9"); f.Press("btSetting"); }),
                Ui.OnFileDialog(file),
                Ui.On("Form1", f => { Fill(f, "0"); f.Press("btLoadFile"); }),
                Ui.OnFileDialog(file),
                Ui.On("Form1", f => f.Press("btSkipDown")));

            // The file holds one DEFAULT_PIXEL line followed by one range|value line per row.
            Assert.Equal(new[] { "DEFAULT_PIXEL|2", "3-6|7", "8-10|9" }, File.ReadAllLines(file));
            Assert.Equal(1, ok);
            // Half-open ranges: "3-6" covers slots 3 to 5 and "8-10" covers 8 and 9, in a 999-slot
            // table.
            Assert.Equal(Expect(999, 2, (3, 5, 7), (8, 9, 9)), table);
            File.Delete(file);
        }

        [Fact]
        public void GrayTable_TakesInclusiveRangesAndSingleSlots_AndKeepsItsOwnDefault()
        {
            string title = null, grayDefault = null, pixelDefault = null;
            int[] table = null;
            // Type 2 is the gray-level table, where "3-6" fills slots 3 to 6 inclusive and "9"
            // fills slot 9 alone.
            int ok = Ui.Run(() => new GCMForm().ShowGCForm(2, 0, out _, out table),
                Ui.On("Form1", f => { title = f.Text; Fill(f, "20", "3-6", "100", "9", "50"); f.Press("btSkipDown"); }));
            // Reopening the gray dialog must show the default 20 used above, while the pixel
            // dialog keeps a default of its own.
            Ui.Run(() => new GCMForm().ShowGCForm(2, 0, out _, out _),
                Ui.On("Form1", f => { grayDefault = f.Get<TextBox>("textBox1").Text; f.Press("btCancel"); }));
            Ui.Run(() => new GCMForm().GetSUZSetting(null, out _),
                Ui.On("Form1", f => { pixelDefault = f.Get<TextBox>("textBox1").Text; f.Press("btCancel"); }));

            Assert.Equal("Gray-level setting", title);
            Assert.Equal(1, ok);
            Assert.Equal(Expect(999, 20, (3, 6, 100), (9, 9, 50)), table);
            Assert.Equal("20", grayDefault);
            Assert.NotEqual("20", pixelDefault);
        }

        [Fact]
        public void PixelRowsGivingOneSlotTwoValues_AreReportedAndTheDialogStaysOpen()
        {
            string message = null;
            int[] table = null;
            // Half-open "1-5" covers slots 1 to 4 and "4-6" covers 4 and 5, so slot 4 gets both 3
            // and 4 and the message names rows 1 and 2.
            int ok = Ui.Run(() => new GCMForm().GetSUZSetting(null, out table),
                Ui.On("Form1", f => { Fill(f, "1", "1-5", "3", "4-6", "4"); f.Press("btSkipDown"); }),
                Ui.On("MessageBoxForm", m => { message = m.MessageText(); m.Close(); }),
                Ui.On("Form1", f => f.Press("btCancel")));

            Assert.Equal("Rows 1 and 2 give the same slot different values.", message);
            Assert.Equal(0, ok);
            // A refused table comes back with -1 in its first slot.
            Assert.Equal(-1, table[0]);
        }

        [Fact]
        public void AValueThatIsNotANumber_IsRefusedAtOK_InsteadOfThrowing()
        {
            var messages = new List<string>();
            int ok = Ui.Run(() => new GCMForm().GetSUZSetting(null, out _),
                Ui.On("Form1", f => { Fill(f, "1", "2-4", "0"); f.Get<DataGridView>("dataGridView2")[1, 0].Value = "12abc"; }),
                Ui.On("MessageBoxForm", m => { messages.Add(m.MessageText()); m.Close(); }),   // ParseCell's warning
                Ui.On("Form1", f => f.Press("btSkipDown")),
                Ui.On("MessageBoxForm", m => { messages.Add(m.MessageText()); m.Close(); }),   // refused at OK
                Ui.On("Form1", f => f.Press("btCancel")));

            Assert.Equal(new[] { "Invalid input", "Invalid input" }, messages);
            Assert.Equal(0, ok);
        }

        [Theory]
        [InlineData(0, "990-1000")]   // pixel: half-open, the end may be 999 at most
        [InlineData(2, "990-999")]    // gray: inclusive, the end may be 998 at most
        public void ARangePastTheTable_IsSkipped_InsteadOfOverflowing(int type, string range)
        {
            int[] table = null;
            // Type 0 uses the pixel dialog and any other type the gray-level one.
            int ok = Ui.Run(() => type == 0 ? new GCMForm().GetSUZSetting(null, out table) : new GCMForm().ShowGCForm(type, 0, out _, out table),
                Ui.On("Form1", f => { Fill(f, "1", range, "4", "5", "6"); f.Press("btSkipDown"); }));

            Assert.Equal(1, ok);
            // The pixel row "5" has no dash and is skipped too; the gray one is the slot 5.
            Assert.Equal(type == 0 ? Expect(999, 1) : Expect(999, 1, (5, 5, 6)), table);
        }

        [Fact]
        public void KeyTable_EditedInForm2_IsReturned_AndReturnedAgainWithoutTheDialog()
        {
            int[] edited = null;
            // ShowGCForm(1, 1, …) shows Form2 for editing; the later call with 0 returns the
            // stored table without opening a form, so it runs outside Ui.Run.
            int ok = Ui.Run(() => new GCMForm().ShowGCForm(1, 1, out _, out edited),
                Ui.On("Form2", f => { Fill(f, "3", "0-9", "5", "995-999", "7"); f.Press("btOK"); }));

            int okStatic = new GCMForm().ShowGCForm(1, 0, out _, out int[] kept);

            // The key table has 1000 slots and inclusive ranges, so "995-999" reaches the last
            // slot.
            var expected = Expect(1000, 3, (0, 9, 5), (995, 999, 7));
            Assert.Equal(1, ok);
            Assert.Equal(expected, edited);
            Assert.Equal(1, okStatic);
            Assert.Equal(expected, kept);
        }

        [Fact]
        public void KeyRowsGivingOneSlotTwoLevels_AreReportedAndTheDialogStaysOpen()
        {
            string message = null;
            int[] table = null;
            // The inclusive ranges "1-5" and "5-8" share slot 5 but give it levels 5 and 6.
            int ok = Ui.Run(() => new GCMForm().ShowGCForm(1, 1, out _, out table),
                Ui.On("Form2", f => { Fill(f, "3", "1-5", "5", "5-8", "6"); f.Press("btOK"); }),
                Ui.On("MessageBoxForm", m => { message = m.MessageText(); m.Close(); }),
                Ui.On("Form2", f => f.Press("btCancel")));

            Assert.Equal("Rows 1 and 2 give slot 5 different gray levels", message);
            Assert.Equal(0, ok);
            Assert.Equal(-1, table[0]);
        }
    }
}
