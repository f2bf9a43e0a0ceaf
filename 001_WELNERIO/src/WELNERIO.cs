/*
 * Declares the bindings for two native libraries: UART.dll opens and closes a serial port, and
 * dconhart.dll sends module requests over it. It also declares fixed-layout frame structs and
 * integer result codes. A caller opens a port with Open_Com and then passes the same port byte as
 * bComPort to the hart_ functions, together with a module address, a checksum flag and a timeout.
 * Each hart_ call returns an int that can be compared against the constants in HTIO_SDK, and the
 * frame structs are passed by ref to hart_Send and hart_Recv. Close_Com takes the port byte at the
 * end.
 */
using System;
using System.Runtime.InteropServices;

namespace WELNERIO
{
    #region HTSendFrame HTRecvFrame HTFrame

    /// <summary>
    /// Laid out in declaration order for marshaling to hart_Send, so reordering fields changes what
    /// the native side reads. The commented widths add up to 1+1+5+1+255+2 = 265 bytes, before any
    /// alignment padding the marshaler adds.
    /// </summary>
    public struct HTSendFrame
    {
        public byte preamble; //1 byte
        public byte delimeter; //1 byte
        /// <summary>
        /// ByValArray copies exactly SizeConst elements, so the managed array must hold 5 bytes
        /// when the struct is marshaled; HTFrame's constructor allocates it that size.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] addr; //5 byte
        public byte cmd; //1 byte
        /// <summary>
        /// Same rule as addr: the array must have 255 elements, matching HTDATA_SIZE.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
        public byte[] data; //255 byte
        public ushort SdataLen; //2 byte
    };

    /// <summary>
    /// Shares the send frame's leading layout and adds response_code, for 267 bytes of fields.
    /// hart_Recv fills it through its ref parameter.
    /// </summary>
    public struct HTRecvFrame
    {
        public byte preamble; //1 byte
        public byte delimeter; //1 byte
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] addr; //5 byte
        public byte cmd; //1 byte
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
        public byte[] data; //255 byte
        public ushort Rdatalen; //2 byte
        public ushort response_code; //2 byte
    };

    /// <summary>
    /// A default struct leaves both array fields null, so this class exists to give each frame
    /// arrays of the declared marshal sizes before it is used.
    /// </summary>
    public class HTFrame
    {
        /// <summary>
        /// These sizes must stay equal to the SizeConst values on the struct fields; changing only
        /// one side breaks marshaling of the frames.
        /// </summary>
        public static readonly ushort HTADDR_SIZE = 5;
        public static readonly ushort HTDATA_SIZE = 255;
        /// <summary>
        /// Public fields, so a caller can pass them straight to the native calls, e.g.
        /// hart_Send(port, addr, ref frame.objHTSendFrame, ...).
        /// </summary>
        public HTSendFrame objHTSendFrame;
        public HTRecvFrame objHTRecvFrame;

        public HTFrame()
        {
            objHTSendFrame.addr = new byte[HTADDR_SIZE];
            objHTSendFrame.data = new byte[HTDATA_SIZE];
            objHTRecvFrame.addr = new byte[HTADDR_SIZE];
            objHTRecvFrame.data = new byte[HTDATA_SIZE];
        }
    }

    #endregion

    #region WELNERIO_SDK.CS
    public class HTIO_SDK
    {
        /// <summary>
        /// The runtime looks up each library by this name the first time one of its bound methods
        /// is called.
        /// </summary>
        private const String DLLPACName = "UART.dll";
        private const String DLLName = "dconhart.dll";
        public static readonly ushort HTADDR_SIZE = 5;
        public static readonly ushort HTDATA_SIZE = 255;

        //Define Hart Err code
        public const int NOERR = 0;
        /// <summary>
        /// Negative codes form one group and run from -1 (timeout_er) to -8 (response_er), with -98
        /// and -99 set apart.
        /// </summary>
        public const int impossible_er = -99;
        public const int para_mismatch_er = -98;
        public const int response_er = -8;
        public const int check_sum_er = -7;
        public const int rece_cmd_er = -6;
        public const int addr_burst_er = -5;
        public const int addr_master_er = -4;
        public const int delimiter_er = -3;
        public const int rdata_tooshort_er = -2;
        public const int timeout_er = -1;
        /// <summary>
        /// Positive codes form a separate group from the negative ones above.
        /// </summary>
        public const int CheckSumError = 7;
        
        public const int _ResultStrCheckError = 12;
        public const int _CmdError = 13;
        public const int _UnderInputRange = 19;
        public const int _ExceedInputRange = 20;
        public const int _FORMATERROR = 50;
        public const int RECEIVEING = 51;
        public const int _FORMATNOTMATCH = 52;
        public const int _ComPortNotOpen = 8;
        public const int _TimeOut = 15;
        public const int ComInUse_Err = 25;
        public const int ComInUseOrInvalid_Err = 65533;
        /* Module base number for UART :hex=0x14000, dec=81920   */
        public const int _PAC_ERR_UART_BASE = 0x14000; 
        /// <summary>
        /// Each code is the base plus a small offset, e.g. CHECKSUM = 0x14001 = 81921 and
        /// INVALID_VALUE = 0x14008 = 81928.
        /// </summary>
        public const int _PAC_ERR_UART_CHECKSUM = _PAC_ERR_UART_BASE + 1;
        public const int _PAC_ERR_UART_READ_TIMEOUT = _PAC_ERR_UART_BASE + 2;
        public const int _PAC_ERR_UART_RESPONSE = _PAC_ERR_UART_BASE + 3;
        public const int _PAC_ERR_UART_UNDER_INPUT_RANGE = _PAC_ERR_UART_BASE + 4;
        public const int _PAC_ERR_UART_EXCEED_INPUT_RANGE = _PAC_ERR_UART_BASE + 5;
        public const int _PAC_ERR_UART_OPEN_FAILED = _PAC_ERR_UART_BASE + 6;
        public const int _PAC_ERR_UART_GET_COMM_STATUS_ERROR = _PAC_ERR_UART_BASE + 7;
        public const int _PAC_ERR_UART_INVALID_VALUE = _PAC_ERR_UART_BASE + 8;

        //Define Hart Slot num
        public const int SLOT0 = 0x0100;
        /// <summary>
        /// Each slot value is 0x0100 plus the slot number, e.g. SLOT5 = 0x0105 = 261. All of them
        /// fit in Int16, so casting one to the iAddr parameter loses nothing.
        /// </summary>
        public const int SLOT1 = 0x0101;
        public const int SLOT2 = 0x0102;
        public const int SLOT3 = 0x0103;
        public const int SLOT4 = 0x0104;
        public const int SLOT5 = 0x0105;
        public const int SLOT6 = 0x0106;
        public const int SLOT7 = 0x0107;

        #region Define Communication API
        /// <summary>
        /// Returns a ushort status rather than the int codes used by the hart_ functions.
        /// </summary>
        [DllImport(DLLPACName)]
        public static extern ushort Open_Com(byte cPort, UInt32 dwBaudrate, byte cData, byte cParity, byte cStop);

        [DllImport(DLLPACName)]
        public static extern ushort Close_Com(byte cPort);
        #endregion

        //Get Hart Module state
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetModuleName(byte bComPort, Int16 iAddr, byte[] InBuf, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetFwVersion(byte bComPort, Int16 iAddr, byte[] InBuf, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetModRstSta(byte bComPort, Int16 iAddr, ref byte status, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetModInitSta(byte bComPort, Int16 iAddr, ref byte status, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetModDBSta(byte bComPort, Int16 iAddr, ref byte status, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_Send(byte bComPort, Int16 iAddr, ref HTSendFrame HTFrame, byte ch, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_Recv(byte bComPort, Int16 iAddr, ref HTRecvFrame HTFrame, byte ch, Int16 iCheckSum, ushort wTimeout);

        //WDT
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetWDTStatus(byte bComPort, Int16 iAddr, ref ushort status, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_RstWDTStatus(byte bComPort, Int16 iAddr, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetWDTConfig(byte bComPort, Int16 iAddr, ref byte Enwdt, ref byte times, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_SetWDTConfig(byte bComPort, Int16 iAddr, byte Enwdt, byte times, Int16 iCheckSum, ushort wTimeout);

        //Calibration
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_SetZeroCal(byte bComPort, Int16 iAddr, byte ch, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_SetFullCal(byte bComPort, Int16 iAddr, byte ch, Int16 iCheckSum, ushort wTimeout);

        //HLVal
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ClrAllChHLVal(byte bComPort, Int16 iAddr, byte HLState, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ClrChHLVal(byte bComPort, Int16 iAddr, byte HLState, byte ch, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadChHLfVal(byte bComPort, Int16 iAddr, byte HLState, byte ch, ref float fVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadChHLhVal(byte bComPort, Int16 iAddr, byte HLState, byte ch, ref ushort hVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadAllChHLfVal(byte bComPort, Int16 iAddr, byte HLState, float[] fVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadAllChHLhVal(byte bComPort, Int16 iAddr, byte HLState, ushort[] hVal, Int16 iCheckSum, ushort wTimeout);


        //Data
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadChfVal(byte bComPort, Int16 iAddr, byte ch, ref float fVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadChhVal(byte bComPort, Int16 iAddr, byte ch, ref ushort hVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadAllfVal(byte bComPort, Int16 iAddr, float[] fVal, Int16 iCheckSum, ushort wTimeout);

        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_ReadAllhVal(byte bComPort, Int16 iAddr, ushort[] hVal, Int16 iCheckSum, ushort wTimeout);

        //Additional
        [DllImport( DLLName, CharSet = CharSet.Ansi )]
        public static extern int hart_GetLibVer();
    }
    #endregion
}
