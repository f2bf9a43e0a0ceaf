/*
 * Checks the handle binding against a module described in a temp file: address 258, a name, eight
 * channel values and a hart reply line. The test opens a handle from a settings string and reads
 * the name and values at SLOT2. It then sends a frame, checks the frame received back, and closes
 * the handle twice.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using Xunit;

namespace WELNERIO.Tests
{
    /// <summary>The pacsdk/winpachart handle binding on the stand-in's handle form (stubs/).</summary>
    public class HTIO_SDKTests
    {
        static readonly string ModuleFile = Path.Combine(Path.GetTempPath(), "htio-003-module.txt");

        public HTIO_SDKTests()
        {
            Environment.SetEnvironmentVariable("HTIO_MODULE", ModuleFile);
            File.WriteAllText(ModuleFile, "address 258\nname I-87H17W\nfirmware A1.00\n"
                + "ch 4 5 6 7 8 9 10 12.5\nhart 0 FE 26 A6\n");
        }

        [Fact]
        public void OpensAHandleReadsTheModuleSendsAHartFrameAndClosesIt()
        {
            // uart_Open takes the port settings as ASCII bytes and returns the handle that every
            // later call uses.
            IntPtr port = HTIO_SDK.uart_Open(Encoding.ASCII.GetBytes("COM3,9600,N,8,1"));
            byte[] name = new byte[32];
            float[] values = new float[8];
            HTFrame frame = new HTFrame();

            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.hart_GetModuleName(port, HTIO_SDK.SLOT2, name, 0, 100));
            // The 32-byte buffer is padded with zeros after the name, which TrimEnd removes.
            Assert.Equal("I-87H17W", Encoding.ASCII.GetString(name).TrimEnd('\0'));
            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.hart_ReadAllfVal(port, HTIO_SDK.SLOT2, values, 0, 100));
            Assert.Equal(new float[] { 4, 5, 6, 7, 8, 9, 10, 12.5f }, values);

            // Only the preamble, the delimiter and the first address byte are set before sending.
            frame.objHTSendFrame.preamble = 5;
            frame.objHTSendFrame.delimeter = 2;
            frame.objHTSendFrame.addr[0] = 0x80;
            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.hart_Send(port, HTIO_SDK.SLOT2, ref frame.objHTSendFrame, 6, 0, 100));
            Assert.Equal(HTIO_SDK.NOERR, HTIO_SDK.hart_Recv(port, HTIO_SDK.SLOT2, ref frame.objHTRecvFrame, 6, 0, 100));
            // The reply carries delimiter 6, the same address byte 0x80 that was sent, Rdatalen 5,
            // response code 0, and the bytes FE 26 A6 from the file's hart line.
            Assert.Equal(6, frame.objHTRecvFrame.delimeter);
            Assert.Equal(0x80, frame.objHTRecvFrame.addr[0]);
            Assert.Equal(5, frame.objHTRecvFrame.Rdatalen);
            Assert.Equal(0, frame.objHTRecvFrame.response_code);
            Assert.Equal(new byte[] { 0xFE, 0x26, 0xA6 }, frame.objHTRecvFrame.data.Take(3).ToArray());

            // The first close of a handle returns 1; closing the same handle again returns 0.
            Assert.Equal(1, HTIO_SDK.uart_Close(port));
            Assert.Equal(0, HTIO_SDK.uart_Close(port));
        }
    }
}
