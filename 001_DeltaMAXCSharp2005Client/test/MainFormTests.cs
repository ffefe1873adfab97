/*
 * Exercises the main window end to end against real files in a fresh temporary folder, which the
 * constructor fills with a random source and a slightly changed target and which Dispose deletes.
 * Each test types paths into the form, clicks a button through Run and then checks the output
 * text, the progress bar, the button states and the files written. Controls are found by name
 * through Find, so renaming a control in the form breaks these tests. The abort test reaches the
 * form's engine by reflection and clicks Abort from inside its Progress event.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace DeltaMAXCSharp2005Client.Tests
{
    // Drives the window as Program does: new MainForm(), shown so that Load runs, then typed into and clicked.
    public class MainFormTests : IDisposable
    {
        /// <summary>
        /// Each test class instance gets its own random folder, so tests never share or see each
        /// other's files.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        private readonly string source, target, diff;
        private readonly MainForm form = new MainForm();

        public MainFormTests()
        {
            Directory.CreateDirectory(dir);
            byte[] a = new byte[40000];
            // A fixed seed makes the source bytes the same on every run, so the size checks below
            // always see the same data.
            new Random(1).NextBytes(a);
            byte[] b = (byte[])a.Clone();
            // Flips the bytes at 0, 5000, …, 35000: eight changed bytes with unchanged runs of
            // 4999 bytes between them, so a good diff is small.
            for (int i = 0; i < b.Length; i += 5000) b[i] ^= 0xFF;
            source = Path.Combine(dir, "source.bin");
            target = Path.Combine(dir, "target.bin");
            diff = Path.Combine(dir, "diff.bin");
            File.WriteAllBytes(source, a);
            File.WriteAllBytes(target, b);
            form.Show();
        }

        public void Dispose()
        {
            form.Dispose();
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Searches nested containers too; it throws if no control has that name or if the control
        /// is of another type.
        /// </summary>
        private T Find<T>(string name) where T : Control => (T)form.Controls.Find(name, true)[0];

        private string Output => Find<TextBox>("txtOutput").Text;

        /// <summary>
        /// The assertions after each call read the form's state as soon as the click returns.
        /// </summary>
        private void Run(string button, string src, string tgt, string dif)
        {
            Find<TextBox>("SourceFile").Text = src;
            Find<TextBox>("TargetFile").Text = tgt;
            Find<TextBox>("DiffFile").Text = dif;
            Find<Button>(button).PerformClick();
        }

        // Encode, Decode and Defaults must not start a nested run or change options while a run pumps messages.
        private bool OthersEnabled() => Find<Button>("btnEncode").Enabled || Find<Button>("btnDecode").Enabled || Find<Button>("btnRestoreDefaults").Enabled;

        /// <summary>
        /// A freshly made engine supplies the expected starting options; the combo boxes are
        /// compared by index against the engine's integer settings.
        /// </summary>
        private void AssertShowsStartingOptions()
        {
            var engine = new DeltaMAX.Patch();
            Assert.Equal(engine.MemoryMaxPercent, Find<NumericUpDown>("numericMaxMemPct").Value);
            Assert.Equal(engine.MemoryMax, Find<NumericUpDown>("numericMaxMemMB").Value);
            Assert.Equal(engine.FreeMemoryMin, Find<NumericUpDown>("numericMinMemoryFree").Value);
            Assert.Equal(engine.LowMemMode, Find<ComboBox>("comboLowMemMode").SelectedIndex);
            Assert.Equal(engine.FootprintSize, Find<ComboBox>("comboFootprintSize").SelectedIndex);
            Assert.Equal(engine.AutoIncreaseFootprintSize, Find<CheckBox>("checkAutoincreaseFootprintSize").Checked);
            Assert.Equal(engine.EnableMultiPass, Find<CheckBox>("checkEnableMultipass").Checked);
            Assert.Equal(engine.MultiPassThreshold, Find<NumericUpDown>("numericMultipassThresholdSeconds").Value);
            Assert.Equal(engine.MultiPassMaxAdditionalPasses, Find<NumericUpDown>("numericMaxAdditionalPasses").Value);
        }

        [Fact]
        public void Start_ShowsEngineOptionsAndMultiPassTogglesItsBoxes()
        {
            AssertShowsStartingOptions();
            Assert.False(Find<Button>("btnAbort").Enabled);

            var multiPass = Find<CheckBox>("checkEnableMultipass");
            // Sets the box to the opposite state and then back, so both states are checked
            // whatever the start, and the box ends as it began.
            foreach (bool on in new[] { !multiPass.Checked, multiPass.Checked })
            {
                multiPass.Checked = on;
                Assert.Equal(on, Find<NumericUpDown>("numericMultipassThresholdSeconds").Enabled);
                Assert.Equal(on, Find<NumericUpDown>("numericMaxAdditionalPasses").Enabled);
            }
        }

        [Fact]
        public void Encode_WritesSmallDiffWithMessagesAndProgress()
        {
            Run("btnEncode", source, target, diff);

            Assert.Contains("Comparing source and target...", Output);
            Assert.Contains("Encoding completed successfully!", Output);
            Assert.Contains("Elapsed time: ", Output);
            Assert.Equal(100, Find<ProgressBar>("ProgressBar").Value);
            Assert.False(Find<Button>("btnAbort").Enabled);
            // The target is 40000 bytes, so the diff must stay under 4000 bytes, which only holds
            // if the unchanged runs are copied rather than stored.
            Assert.True(new FileInfo(diff).Length < new FileInfo(target).Length / 10);
        }

        [Fact]
        public void Decode_RebuildsTargetByteForByte()
        {
            string rebuilt = Path.Combine(dir, "rebuilt.bin");
            Run("btnEncode", source, target, diff);
            Run("btnDecode", source, rebuilt, diff);

            Assert.Contains("Decoding completed successfully!", Output);
            Assert.Equal(File.ReadAllBytes(target), File.ReadAllBytes(rebuilt));
        }

        [Fact]
        public void FailedRuns_ShowEngineErrorText()
        {
            // An empty source path cannot be read, so the run must fail before any diff file is
            // written.
            Run("btnEncode", "", target, diff);
            Assert.Contains("Encoding failed: The source file cannot be read.", Output);
            Assert.False(File.Exists(diff));

            Run("btnEncode", source, target, diff);
            // The target file is passed as the source, so its content differs from the source the
            // diff was made from.
            Run("btnDecode", target, Path.Combine(dir, "rebuilt.bin"), diff);
            Assert.Contains("Decoding failed: The diff file was made from another source file.", Output);
        }

        [Fact]
        public void Abort_EndsRunAndNextRunStartsClean()
        {
            // Reaches the private engine field by name; renaming that field makes this lookup
            // return null and the test fail.
            var engine = (DeltaMAX.Patch)typeof(MainForm)
                .GetField("delta_max", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
            bool clicked = false, othersOffMidRun = false;
            engine.Progress += pct =>
            {
                // Waits for progress above zero so the click lands mid-run, records whether the
                // other buttons are off at that moment, and clicks Abort only once.
                if (pct > 0 && !clicked) { clicked = true; othersOffMidRun = !OthersEnabled(); Find<Button>("btnAbort").PerformClick(); }
            };

            Run("btnEncode", source, target, diff);
            Assert.Contains("Encoding failed: Aborted by the user.", Output);
            Assert.False(File.Exists(diff));
            Assert.True(othersOffMidRun);
            Assert.True(OthersEnabled());

            // A second run after the abort must succeed, so the abort must not carry over into the
            // next run.
            Run("btnEncode", source, target, diff);
            Assert.Contains("Encoding completed successfully!", Output);
        }

        [Fact]
        public void Encode_UsesOptionsOnScreen()
        {
            Run("btnEncode", source, target, diff);
            long automatic = new FileInfo(diff).Length;

            // Every unchanged run is only 4999 bytes, so with this setting nothing is copied and
            // the diff holds almost all 40000 target bytes.
            Find<ComboBox>("comboFootprintSize").SelectedIndex = 11; // 8192 bytes: longer than any unchanged run
            Run("btnEncode", source, target, diff);
            Assert.True(new FileInfo(diff).Length > automatic * 10);
        }

        [Fact]
        public void Defaults_PutsBackStartingOptions()
        {
            Find<NumericUpDown>("numericMaxMemPct").Value = 10;
            Find<ComboBox>("comboLowMemMode").SelectedIndex = 1;
            Find<ComboBox>("comboFootprintSize").SelectedIndex = 11;
            Find<CheckBox>("checkEnableMultipass").Checked = true;
            Find<NumericUpDown>("numericMaxAdditionalPasses").Value = 9;
            // Running an encode before restoring checks that the defaults still come back after a
            // run has used the changed options.
            Run("btnEncode", source, target, diff);

            Find<Button>("btnRestoreDefaults").PerformClick();
            AssertShowsStartingOptions();
        }
    }
}
