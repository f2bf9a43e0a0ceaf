/*
 * Drives Form1's buttons, combo boxes and auto-read check box on a shown form, then checks the
 * status bar and text boxes they fill. The constructor only points HTIO_MODULE at the temp file
 * and shows the form. Each test writes the module file itself, mostly through Module, before
 * clicking Open. Get finds controls by name, so the tests depend on the form's control names
 * rather than its layout.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace I87H17W_HT.Tests
{
    /// <summary>
    /// Drives Form1 as the program runs it, on the stand-in for the driver (stubs/) with a module
    /// file written by each test. The defaults are COM0 (the backplane) and slot 1, so address 257.
    /// </summary>
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Its own file name keeps this class from rewriting the other test classes' module files.
        /// </summary>
        static readonly string ModuleFile = Path.Combine(Path.GetTempPath(), "htio-005-module.txt");
        /// <summary>
        /// xUnit builds a new instance, and so a new form, for each test.
        /// </summary>
        readonly Form1 form = new Form1();

        public Form1Tests()
        {
            Environment.SetEnvironmentVariable("HTIO_MODULE", ModuleFile);
            form.Show();
        }

        /// <summary>Unwires the module, so the next test powers it on afresh, and closes the port.</summary>
        public void Dispose()
        {
            File.Delete(ModuleFile);
            Click("btnClose");
            form.Dispose();
        }

        /// <summary>
        /// Writes a module at address 257, the default slot's address, with the eight given channel
        /// values.
        /// </summary>
        static void Module(string channels)
        {
            File.WriteAllText(ModuleFile, "address 257\nch " + channels + "\n");
        }

        /// <summary>
        /// Find with true searches nested controls too; [0] throws if no control has that name.
        /// </summary>
        T Get<T>(string name) where T : Control
        {
            return (T)form.Controls.Find(name, true)[0];
        }

        void Click(string name)
        {
            Get<Button>(name).PerformClick();
        }

        string Status
        {
            get { return Get<StatusBar>("m_Show").Text; }
        }

        /// <summary>
        /// Reads the eight boxes prefix0 to prefix7 in channel order.
        /// </summary>
        string[] Boxes(string prefix)
        {
            return Enumerable.Range(0, 8).Select(i => Get<TextBox>(prefix + i).Text).ToArray();
        }

        [Fact]
        public void OpenUsesTheSlotAsBackplaneAddressOnceAndCloseClosesThePort()
        {
            File.WriteAllText(ModuleFile, "address 259\nch 12 12 12 12 12 12 12 12\n");
            // Slot index 3 must lead the form to address 259, the one the file gives. Open still
            // reports Com0 because the port stays the backplane.
            Get<ComboBox>("m_Slot").SelectedIndex = 3;
            Click("btnOpen");
            Assert.Equal("Cmd_Status :  Open Com0 OK", Status);
            Click("btnOpen");
            Assert.Equal("Cmd_Status :  Com0 already Opened !!", Status);

            Click("btn_ReadSingleVal");
            Assert.Equal("Cmd_Status :  Read AI Float Value OK", Status);
            Assert.Equal("12.000", Get<TextBox>("m_SCH").Text);

            Click("btnClose");
            Assert.Equal("Cmd_Status :  Close Com0 OK", Status);
            // With the port closed, the single-channel box shows Error instead of a value.
            Click("btn_ReadSingleVal");
            Assert.Equal("Error", Get<TextBox>("m_SCH").Text);

            // A serial port then takes the address list's 0, not the slot's 259.
            File.WriteAllText(ModuleFile, "address 0\nch 12 12 12 12 12 12 12 12\n");
            Get<ComboBox>("m_CP").SelectedIndex = 3;
            Click("btnOpen");
            Click("btn_ReadSingleVal");
            Assert.Equal("Cmd_Status :  Read AI Float Value OK", Status);
        }

        [Fact]
        public void ReadSingleChannelShowsTheChosenChannelInEachFormat()
        {
            Module("4 5 8.25 7 8 9 10 11");
            Click("btnOpen");
            // Channel index 2 holds 8.25. Formats 0 and 1 both give 8.250, and format 2 gives the
            // hex text 34CC.
            Get<ComboBox>("m_SelCH").SelectedIndex = 2;

            Get<ComboBox>("m_DF").SelectedIndex = 0;
            Click("btn_ReadSingleVal");
            Assert.Equal("8.250", Get<TextBox>("m_SCH").Text);
            Get<ComboBox>("m_DF").SelectedIndex = 1;
            Click("btn_ReadSingleVal");
            Assert.Equal("8.250", Get<TextBox>("m_SCH").Text);
            Get<ComboBox>("m_DF").SelectedIndex = 2;
            Click("btn_ReadSingleVal");
            Assert.Equal("Cmd_Status :  Read AI Hex Value OK", Status);
            Assert.Equal("34CC", Get<TextBox>("m_SCH").Text);

            // Index 8 lies past channels 0 to 7, so the read fails with code -98 and the box shows
            // Error.
            Get<ComboBox>("m_SelCH").SelectedIndex = 8;
            Click("btn_ReadSingleVal");
            Assert.Equal("Error", Get<TextBox>("m_SCH").Text);
            Assert.Equal("Cmd_Status :  Read AI Hex Value NG !! (ErrCode=-98)", Status);
        }

        [Fact]
        public void ReadAllFillsValueMaxAndMinAsFloatOrHex()
        {
            Module("4 6 8 10 12 14 16 20");
            Click("btnOpen");
            // Max and min build up across reads. Ch0 reads 4 then 5, giving max 5.000 and min
            // 4.000. Ch7 reads 20 then 19, giving max 20.000 and min 19.000.
            Click("btn_ReadMultiVal");
            Module("5 6 8 10 12 14 16 19");
            Click("btn_ReadMultiVal");
            Assert.Equal("Cmd_Status :  Read All AI Float Value OK", Status);
            Assert.Equal(new[] { "5.000", "6.000", "8.000", "10.000", "12.000", "14.000", "16.000", "19.000" }, Boxes("m_Val"));
            Assert.Equal(new[] { "5.000", "6.000", "8.000", "10.000", "12.000", "14.000", "16.000", "20.000" }, Boxes("m_Maxch"));
            Assert.Equal(new[] { "4.000", "6.000", "8.000", "10.000", "12.000", "14.000", "16.000", "19.000" }, Boxes("m_Minch"));

            Get<ComboBox>("m_DF").SelectedIndex = 2;
            Click("btn_ReadMultiVal");
            Assert.Equal("Cmd_Status :  Read All AI Hex Value OK", Status);
            Assert.Equal(new[] { "2000", "2666", "3333", "4000", "4CCC", "5999", "6666", "7999" }, Boxes("m_Val"));
            // The hex boxes keep the same extremes: 7FFF for ch7's max of 20, and 1999 for ch0's
            // min of 4.
            Assert.Equal("7FFF", Get<TextBox>("m_Maxch7").Text);
            Assert.Equal("1999", Get<TextBox>("m_Minch0").Text);
        }

        [Fact]
        public void ClearResetsMaxAndMinToThePresentValues()
        {
            Module("4 6 8 10 12 14 16 20");
            Click("btnOpen");
            Click("btn_ReadMultiVal");
            Module("8 8 8 8 8 8 8 8");
            // Clear empties all 24 boxes. The next read then starts max and min afresh at 8.000
            // instead of keeping 4 and 20.
            Click("btn_Clear");
            Assert.Equal("Cmd_Status :  Clear All Max/Min Value OK", Status);
            Assert.All(Boxes("m_Val").Concat(Boxes("m_Maxch")).Concat(Boxes("m_Minch")), text => Assert.Equal("", text));

            Click("btn_ReadMultiVal");
            Assert.All(Boxes("m_Val").Concat(Boxes("m_Maxch")).Concat(Boxes("m_Minch")), text => Assert.Equal("8.000", text));
        }

        [Fact]
        public void AutoReadReadsOnTheTimerUntilUnticked()
        {
            Module("4 4 4 4 4 4 4 4");
            Click("btnOpen");
            // Once the box is ticked, reads happen without clicks; Pump allows up to two seconds
            // for the new value 9 to appear.
            Get<CheckBox>("chk_AutoRead").CheckState = CheckState.Checked;
            Module("9 4 4 4 4 4 4 4");
            Pump(() => Get<TextBox>("m_Val0").Text == "9.000");
            Assert.Equal("9.000", Get<TextBox>("m_Val0").Text);

            Get<CheckBox>("chk_AutoRead").CheckState = CheckState.Unchecked;
            Module("7 4 4 4 4 4 4 4");
            // done never returns true, so the loop runs the full two seconds, time enough for a
            // still-running timer to show 7.
            Pump(() => false);
            Assert.Equal("9.000", Get<TextBox>("m_Val0").Text);
        }

        /// <summary>Runs the message loop for up to two seconds, or until done says so.</summary>
        static void Pump(Func<bool> done)
        {
            var clock = Stopwatch.StartNew();
            while (!done() && clock.ElapsedMilliseconds < 2000)
            {
                // DoEvents lets the form's queued messages run on this thread, which owns the
                // form; the short sleep keeps the loop from spinning.
                Application.DoEvents();
                System.Threading.Thread.Sleep(20);
            }
        }

        [Fact]
        public void ReadsWithThePortClosedSayNg()
        {
            Module("4 4 4 4 4 4 4 4");
            // No Open comes first, so both the float and hex reads fail with code 8.
            Click("btn_ReadMultiVal");
            Assert.Equal("Cmd_Status :  Read All AI Float Value NG (ErrCode=8)", Status);
            Get<ComboBox>("m_DF").SelectedIndex = 2;
            Click("btn_ReadMultiVal");
            Assert.Equal("Cmd_Status :  Read All AI Hex Value NG (ErrCode=8)", Status);
        }

        [Fact]
        public void NegativeValuesGetFewerDecimals()
        {
            // A negative value drops to one decimal in format 0 (-1.5) and two in format 1
            // (-1.50), while 2 keeps three. The min box follows the same rule.
            Module("-1.5 2 4 4 4 4 4 4");
            Click("btnOpen");
            Click("btn_ReadMultiVal");
            Assert.Equal("-1.5", Get<TextBox>("m_Val0").Text);
            Assert.Equal("2.000", Get<TextBox>("m_Val1").Text);
            Get<ComboBox>("m_DF").SelectedIndex = 1;
            Click("btn_ReadMultiVal");
            Assert.Equal("-1.50", Get<TextBox>("m_Val0").Text);
            Assert.Equal("-1.50", Get<TextBox>("m_Minch0").Text);
        }
    }
}
