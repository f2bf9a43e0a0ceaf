/*
 * Opens a COM port by number, reads one module's name, firmware version and eight channel values,
 * then closes the port and prints the results. It returns 0 on success and 1 on failure. Each read
 * runs only while the previous one returned NOERR, so ret holds the first failing code.
 */
using System;
using System.Text;

namespace WELNERIO.Example
{
    /// <summary>
    /// Reads one module through the port-number binding:
    /// WELNERIO.Example.exe COMPORT ADDRESS (for example 1 257: COM1, slot 1 on the backplane).
    /// </summary>
    public class Program
    {
        public static int Main(string[] args)
        {
            // byte.Parse and short.Parse throw on a missing, non-numeric or too-large argument, so
            // a port above 255 never reaches Open_Com.
            byte port = byte.Parse(args[0]);
            short addr = short.Parse(args[1]);
            byte[] name = new byte[17];
            byte[] firmware = new byte[17];
            float[] values = new float[8];

            if (HTIO_SDK.Open_Com(port, 115200, 8, 0, 1) != HTIO_SDK.NOERR)
            {
                Console.WriteLine("Open_Com COM" + port + " NG");
                return 1;
            }
            int ret = HTIO_SDK.hart_GetModuleName(port, addr, name, 0, 100);
            if (ret == HTIO_SDK.NOERR)
                ret = HTIO_SDK.hart_GetFwVersion(port, addr, firmware, 0, 100);
            if (ret == HTIO_SDK.NOERR)
                ret = HTIO_SDK.hart_ReadAllfVal(port, addr, values, 0, 100);
            // The port is closed after the reads whatever they returned, but before their result
            // is judged.
            HTIO_SDK.Close_Com(port);

            // As in the panels, values out of 4-20 mA (19, 20) are still shown.
            if (ret != HTIO_SDK.NOERR && ret != HTIO_SDK._UnderInputRange && ret != HTIO_SDK._ExceedInputRange)
            {
                Console.WriteLine("NG (ErrCode=" + ret + ")");
                return 1;
            }
            // TrimEnd drops the zero bytes left after the text in the fixed 17-byte buffer.
            Console.WriteLine("Name: " + Encoding.ASCII.GetString(name).TrimEnd('\0'));
            Console.WriteLine("Firmware: " + Encoding.ASCII.GetString(firmware).TrimEnd('\0'));
            for (int i = 0; i < values.Length; i++)
                Console.WriteLine("CH" + i + ": " + values[i].ToString("f3"));
            return 0;
        }
    }
}
