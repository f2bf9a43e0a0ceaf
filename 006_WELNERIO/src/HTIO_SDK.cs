/*
 * Declares native calls into pacsdk.dll for opening and closing a serial port and into
 * xpachart_ce.dll for module queries, watchdog, calibration, analog reads and raw frame exchange,
 * along with numeric status constants and the two frame structs. A caller first gets an IntPtr
 * handle from uart_Open. It passes that handle as bComPort to the hart_ calls and releases it with
 * uart_Close. Every hart_ call except hart_GetLibVer takes the handle, an Int16 module address, an
 * Int16 iCheckSum and a UInt16 wTimeout, and returns an int status.
 */
using System;
using System.Runtime.InteropServices;

namespace WELNERIO
{
    /// <summary>
    /// Holds only constants and static extern declarations, so it is used through its type name and
    /// never needs an instance.
    /// </summary>
    public class HTIO_SDK
    {
        #region Error Constants

        /// <summary>
        /// The negative codes run from -1 to -8, with -98 and -99 kept apart from them, and NOERR
        /// is 0.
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
        public const int NOERR = 0;

       
        #endregion

        #region DLLconst

        /// <summary>
        /// These positive codes do not overlap the negative range above, so both sets can be
        /// compared against one int result.
        /// </summary>
        public const int CheckSumError = 0x07;
        public const int _ResultStrCheckError = 12;
        public const int _CmdError = 13;

        public const int _UnderInputRange = 19;  // Below Range
        public const int _ExceedInputRange = 20;  // Exceed Range
        /// <summary>
        /// 50, 51 and 52 are consecutive, and the trailing comments give them in hex as 0x32 to
        /// 0x34.
        /// </summary>
        public const int _FORMATERROR = 50; // 程式定義 0x32
        public const int RECEIVEING = 51; //程式定義 0x33
        public const int _FORMATNOTMATCH = 52; //程式定義 0x34 

        public const int _ComPortNotOpen = 8;

        public const int _TimeOut = 15;
        public const int ComInUse_Err = 0x19;
        /// <summary>
        /// 65533 is 0xFFFD, which is the UInt16 value 0xFFFF minus 2.
        /// </summary>
        public const int ComInUseOrInvalid_Err = 65533; // 0xFFFD
        #endregion


        #region PAC UART Error Codes

        /// <summary>
        /// Each UART code is the base 0x14000 plus an offset from 1 to 8; for example, 0x14002 is
        /// the base plus 2.
        /// </summary>
        public const int _PAC_ERR_UART_BASE = 0x14000;
        public const int _PAC_ERR_UART_CHECKSUM = 0x14001;
        public const int _PAC_ERR_UART_READ_TIMEOUT = 0x14002;
        public const int _PAC_ERR_UART_RESPONSE = 0x14003;
        public const int _PAC_ERR_UART_UNDER_INPUT_RANGE = 0x14004;
        public const int _PAC_ERR_UART_EXCEED_INPUT_RANGE = 0x14005;
        public const int _PAC_ERR_UART_OPEN_FAILED = 0x14006;
        public const int _PAC_ERR_UART_GET_COMM_STATUS_ERROR = 0x14007;
        public const int _PAC_ERR_UART_INVALID_VALUE = 0x14008;

        #endregion

        #region HT Slot Index

        /// <summary>
        /// Each slot value is 0x0100 plus the slot number in the low byte, so SLOT5 is 0x0105.
        /// </summary>
        public const int SLOT0 = 0x0100;
        public const int SLOT1 = 0x0101;
        public const int SLOT2 = 0x0102;
        public const int SLOT3 = 0x0103;
        public const int SLOT4 = 0x0104;
        public const int SLOT5 = 0x0105;
        public const int SLOT6 = 0x0106;
        public const int SLOT7 = 0x0107;
        #endregion

        #region Port Control

        private const string DLLPACName = "pacsdk.dll";
        /// <summary>
        /// uart_Open takes the port parameters as a byte array and returns the handle that every
        /// hart_ call expects as bComPort.
        /// </summary>
        [DllImport(DLLPACName, EntryPoint = "uart_Open")]
        public static extern IntPtr uart_Open(byte[] PortPar);

        /// <summary>
        /// Pass the same handle that uart_Open returned; the result is an Int16 status.
        /// </summary>
        [DllImport(DLLPACName, EntryPoint = "uart_Close")]
        public static extern Int16 uart_Close(IntPtr cPort);

        #endregion

        #region The HT/HART SDK Constants

        /// <summary>
        /// These are static readonly and not const, so attribute arguments cannot use them; that is
        /// why the struct SizeConst values repeat the literals 5 and 255.
        /// </summary>
        public static readonly UInt16 HTADDR_SIZE = 5;
        public static readonly UInt16 HTDATA_SIZE = 255;

        #endregion

        #region Module Information Wrapper Functions

        /// <summary>
        /// Every declaration below binds to this library, while only uart_Open and uart_Close use
        /// pacsdk.dll.
        /// </summary>
        private const string DLLName = "xpachart_ce.dll";

        /// <summary>
        /// The caller allocates InBuf. Because a byte array is blittable, it is pinned for the
        /// call, so bytes the native side writes land directly in it.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetModuleName")]
        public static extern int hart_GetModuleName(IntPtr bComPort, Int16 iAddr,
            byte[] InBuf, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetFwVersion")]
        public static extern int hart_GetFwVersion(IntPtr bComPort, Int16 iAddr,
            byte[] InBuf, Int16 iCheckSum, UInt16 wTimeout);

        /// <summary>
        /// The single status byte comes back through the ref parameter, and the int result is the
        /// call's status.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetModRstSta")]
        public static extern int hart_GetModRstSta(IntPtr bComPort, Int16 iAddr,
            ref byte status, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetModInitSta")]
        public static extern int hart_GetModInitSta(IntPtr bComPort, Int16 iAddr,
            ref byte status, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetModDBSta")]
        public static extern int hart_GetModDBSta(IntPtr bComPort, Int16 iAddr,
            ref byte status, Int16 iCheckSum, UInt16 wTimeout);

        /// <summary>
        /// The frame is marshalled by ref, so its inline 5-byte addr and 255-byte data are copied
        /// in and then back out. The arrays must already exist, which HTFrame's constructor
        /// ensures.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_Send")]
        public static extern int hart_Send(IntPtr bComPort, Int16 iAddr, ref HTSendFrame HTFrame,
            byte ch, Int16 iCheckSum, UInt16 wTimeout);

        /// <summary>
        /// The native side fills the frame, including Rdatalen and response_code, and the values
        /// reach the caller because it is passed by ref.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_Recv")]
        public static extern int hart_Recv(IntPtr bComPort, Int16 iAddr, ref HTRecvFrame HTFrame,
            byte ch, Int16 iCheckSum, UInt16 wTimeout);

        #endregion

        #region Watchdog Wrapper Functions

        [DllImport(DLLName, EntryPoint = "hart_GetWDTStatus")]
        public static extern int hart_GetWDTStatus(IntPtr bComPort, Int16 iAddr,
            ref UInt16 status, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_RstWDTStatus")]
        public static extern int hart_RstWDTStatus(IntPtr bComPort, Int16 iAddr,
            Int16 iCheckSum, UInt16 wTimeout);

        /// <summary>
        /// Get returns Enwdt and times through ref bytes, and Set takes the same two bytes by
        /// value, so a caller can read, change and write the configuration back.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetWDTConfig")]
        public static extern int hart_GetWDTConfig(IntPtr bComPort,
            Int16 iAddr, ref byte Enwdt, ref byte times, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_SetWDTConfig")]
        public static extern int hart_SetWDTConfig(IntPtr bComPort, Int16 iAddr,
            byte Enwdt, byte times, Int16 iCheckSum, UInt16 wTimeout);

        #endregion

        #region Filter and calibration functions

        /// <summary>
        /// The zero and full calibration calls act on one channel, selected by ch.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_SetZeroCal")]
        public static extern int hart_SetZeroCal(IntPtr bComPort, Int16 iAddr, byte ch,
            Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_SetFullCal")]
        public static extern int hart_SetFullCal(IntPtr bComPort, Int16 iAddr, byte ch,
            Int16 iCheckSum, UInt16 wTimeout);

        /// <summary>
        /// The ClrAll form takes only HLState, while ClrChHLVal adds a ch byte to act on a single
        /// channel.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_ClrAllChHLVal")]
        public static extern int hart_ClrAllChHLVal(IntPtr bComPort, Int16 iAddr, byte HLState,
            Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ClrChHLVal")]
        public static extern int hart_ClrChHLVal(IntPtr bComPort, Int16 iAddr, byte HLState,
            byte ch, Int16 iCheckSum, UInt16 wTimeout);

        #endregion

        #region Analog input wrapper functions

        /// <summary>
        /// In the names, f variants return float and h variants return UInt16. The single-channel
        /// forms write through ref, and the All forms fill a caller-allocated array in place.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_ReadChHLfVal")]
        public static extern int hart_ReadChHLfVal(IntPtr bComPort, Int16 iAddr, byte HLState, 
            byte ch, ref float fVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChHLhVal")]
        public static extern int hart_ReadChHLhVal(IntPtr bComPort, Int16 iAddr,
            byte HLState, byte ch, ref UInt16 hVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllChHLfVal")]
        public static extern int hart_ReadAllChHLfVal(IntPtr bComPort, Int16 iAddr, byte HLState,
            float[] fVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllChHLhVal")]
        public static extern int hart_ReadAllChHLhVal(IntPtr bComPort, Int16 iAddr, byte HLState,
            UInt16[] hVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChfVal")]
        public static extern int hart_ReadChfVal(IntPtr bComPort, Int16 iAddr,
            byte ch, ref float fVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChhVal")]
        public static extern int hart_ReadChhVal(IntPtr bComPort, Int16 iAddr,
            byte ch, ref UInt16 hVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllfVal")]
        public static extern int hart_ReadAllfVal(IntPtr bComPort, Int16 iAddr,
            float[] fVal, Int16 iCheckSum, UInt16 wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllhVal")]
        public static extern int hart_ReadAllhVal(IntPtr bComPort, Int16 iAddr,
            UInt16[] hVal, Int16 iCheckSum, UInt16 wTimeout);
        #endregion

        #region Miscellaneous wrapper functions

        /// <summary>
        /// This call takes no port or address, and its result is returned directly as the int.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetLibVer")]
        public static extern int hart_GetLibVer();

        #endregion
    }	//public class HTIO_SDK

    /// <summary>
    /// Field order sets the native layout, because C# structs are sequential by default: preamble,
    /// delimeter, 5 addr bytes, cmd, 255 data bytes, then SdataLen.
    /// </summary>
    public struct HTSendFrame
    {
        public byte preamble;
        public byte delimeter;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] addr;
        public byte cmd;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
        public byte[] data;
        /// <summary>
        /// data is always marshalled as a full 255 bytes, whatever value SdataLen holds.
        /// </summary>
        public UInt16 SdataLen;
    }

    /// <summary>
    /// This has the same layout as HTSendFrame up to the length field, with an extra UInt16
    /// response_code at the end.
    /// </summary>
    public struct HTRecvFrame
    {
        public byte preamble;
        public byte delimeter;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] addr;
        public byte cmd;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
        public byte[] data;
        public UInt16 Rdatalen;
        public UInt16 response_code;
    }
}	//namespace WELNERIO
