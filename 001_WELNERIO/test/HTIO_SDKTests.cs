/*
 * Checks the port-number binding against a module described in a temp file, which each test's
 * constructor writes and points HTIO_MODULE at. The first test walks open, read and close and
 * their error codes. The second runs the example program and compares what it prints.
 */
using System;
using System.IO;
using Xunit;

namespace WELNERIO.Tests
{
    /// <summary>The port-number binding on the stand-in's port-number form (stubs/).</summary>
    public class HTIO_SDKTests
    {
        static readonly string ModuleFile = Path.Combine(Path.GetTempPath(), "htio-001-module.txt");

        public HTIO_SDKTests()
        {
            Environment.SetEnvironmentVariable("HTIO_MODULE", ModuleFile);
            File.WriteAllText(ModuleFile, "address 3\nname I-87H17W\nfirmware A1.00\nch 4 5 6 7 8 9 10 25\n");
        }

        [Fact]
        public void OpensAPortByNumberReadsTheModuleAndClosesIt()
        {
            float[] values = new float[8];

            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.Open_Com(2, 9600, 8, 0, 1));
            // Opening the same port number twice is refused rather than reopened.
            Assert.Equal(HTIO_SDK.ComInUseOrInvalid_Err, HTIO_SDK.Open_Com(2, 9600, 8, 0, 1));
            // The read reports _ExceedInputRange, yet all eight values, the 25 included, are still
            // filled.
            Assert.Equal(HTIO_SDK._ExceedInputRange, HTIO_SDK.hart_ReadAllfVal(2, 3, values, 0, 100));
            Assert.Equal(new float[] { 4, 5, 6, 7, 8, 9, 10, 25 }, values);
            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.Close_Com(2));

            // Once the port is closed, a second close and a read both report _ComPortNotOpen.
            Assert.Equal(HTIO_SDK._ComPortNotOpen, HTIO_SDK.Close_Com(2));
            Assert.Equal(HTIO_SDK._ComPortNotOpen, HTIO_SDK.hart_ReadAllfVal(2, 3, values, 0, 100));
        }

        [Fact]
        public void ExamplePrintsNameFirmwareAndTheEightValues()
        {
            var output = new StringWriter();
            Console.SetOut(output);

            // Main exits 0 even though the read reports _ExceedInputRange, because it accepts the
            // out-of-range codes. Replace makes the comparison independent of the platform's line
            // ending.
            Assert.Equal(0, Example.Program.Main(new[] { "4", "3" }));
            Assert.Equal("Name: I-87H17W\nFirmware: A1.00\nCH0: 4.000\nCH1: 5.000\nCH2: 6.000\nCH3: 7.000\n"
                + "CH4: 8.000\nCH5: 9.000\nCH6: 10.000\nCH7: 25.000\n", output.ToString().Replace("\r\n", "\n"));
            // Address 9 is not the file's address 3, so Main returns 1.
            Assert.Equal(1, Example.Program.Main(new[] { "4", "9" }));
        }
    }
}
