/*
 * Declares managed bindings to two native libraries: pacsdk.dll opens and closes a port and hands
 * back an IntPtr handle, and winpachart.dll exposes hart_ functions that return an int code. Every
 * hart_ function except hart_GetLibVer takes that handle as bComPort plus an iAddr, an iCheckSum
 * and a wTimeout, so uart_Open must run first and uart_Close after the last call. HTSendFrame and
 * HTRecvFrame mirror native frame layouts for hart_Send and hart_Recv, and HTFrame allocates their
 * inline arrays. The constants name the integer codes, with NOERR as zero, and the slot numbers.
 */
using System;
using System.Runtime.InteropServices;
namespace WELNERIO
{

    /// <summary>
    /// A C# struct defaults to sequential layout, so the field order and types here must match the
    /// native frame exactly; reordering or retyping any field shifts every later offset that
    /// hart_Send reads.
    /// </summary>
    public struct HTSendFrame
    {
        public byte preamble;
        public byte delimeter;
        /// <summary>
        /// ByValArray with SizeConst 5 marshals addr inline as five bytes, not as a pointer;
        /// HTFrame allocates it with HTADDR_SIZE, which has the same value.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
        public byte[] addr;
        public byte cmd;
        /// <summary>
        /// Inline 255-byte block placed between cmd and SdataLen, so its size also fixes where
        /// SdataLen sits in the native frame.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
        public byte[] data;
        public ushort SdataLen;
    }

    /// <summary>
    /// Same layout as HTSendFrame up to data, followed by two ushorts; hart_Recv fills it through a
    /// ref argument, so its layout is bound by the same ordering rule.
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
        public ushort Rdatalen;
        public ushort response_code;
    }

    public class HTFrame
    {
        /// <summary>
        /// SizeConst needs a compile-time constant, and a static readonly field can't supply one,
        /// so the attributes repeat 5 and 255 as literals; keep these values equal to them by hand.
        /// </summary>
        public static readonly ushort HTADDR_SIZE = 5;
        public static readonly ushort HTDATA_SIZE = 255;

        /// <summary>
        /// These are public fields, not properties, so a caller can pass objHTSendFrame or
        /// objHTRecvFrame by ref straight to hart_Send or hart_Recv, and the results land in this
        /// object's copy.
        /// </summary>
        public HTSendFrame objHTSendFrame;
        public HTRecvFrame objHTRecvFrame;

        /// <summary>
        /// A default struct has null arrays, so this allocates all four with lengths matching the
        /// SizeConst values before any frame is marshaled.
        /// </summary>
        public HTFrame()
        {
            objHTSendFrame.addr = new byte[HTADDR_SIZE];
            objHTSendFrame.data = new byte[HTDATA_SIZE];

            objHTRecvFrame.addr = new byte[HTADDR_SIZE];
            objHTRecvFrame.data = new byte[HTDATA_SIZE];
        }
    }

    public class HTIO_SDK
    {
        /// <summary>
        /// These duplicate HTFrame's values; both pairs must match the SizeConst literals in the
        /// two frame structs.
        /// </summary>
        public static readonly ushort HTADDR_SIZE = 5;
        public static readonly ushort HTDATA_SIZE = 255;

        private const string DLLPACName = "pacsdk.dll";
        private const string DLLName = "winpachart.dll";

        // Define DLL function
        [DllImport(DLLPACName, EntryPoint = "uart_Open")]/* UART open  fuction*/
        public static extern System.IntPtr uart_Open(byte[] PortPar);

        /// <summary>
        /// Releases the handle uart_Open returns; the hart_ calls take that same handle as
        /// bComPort, so close it only after them.
        /// </summary>
        [DllImport(DLLPACName, EntryPoint = "uart_Close")]/* UART close fuction*/
        public static extern short uart_Close(IntPtr cPort);

        /// <summary>
        /// InBuf goes to native code as a pointer to the array's first byte, and no length travels
        /// with it, so the caller's buffer must be large enough for whatever the native side
        /// writes.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetModuleName")]
        public static extern int hart_GetModuleName(IntPtr bComPort, short iAddr, byte[] InBuf, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetFwVersion")]
        public static extern int hart_GetFwVersion(IntPtr bComPort, short iAddr, byte[] InBuf, short iCheckSum, ushort wTimeout);

        /// <summary>
        /// The ref byte passes the address of the caller's variable, so the read value arrives
        /// there while the int return carries the code.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetModRstSta")]
        public static extern int hart_GetModRstSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetModInitSta")]
        public static extern int hart_GetModInitSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetModDBSta")]
        public static extern int hart_GetModDBSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);

        /// <summary>
        /// The frame goes by ref with its arrays marshaled inline; ch is a separate argument, not
        /// part of the frame.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_Send")]
        public static extern int hart_Send(IntPtr bComPort, short iAddr, ref HTSendFrame HTFrame,
        byte ch, short iCheckSum, ushort wTimeout);

        /// <summary>
        /// On return, the native fields, including Rdatalen and response_code, are copied back into
        /// the caller's struct.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_Recv")]
        public static extern int hart_Recv(IntPtr bComPort, short iAddr, ref HTRecvFrame HTFrame,
        byte ch, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetWDTStatus")]
        public static extern int hart_GetWDTStatus(IntPtr bComPort, short iAddr, ref ushort status, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_RstWDTStatus")]
        public static extern int hart_RstWDTStatus(IntPtr bComPort, short iAddr, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_GetWDTConfig")]
        public static extern int hart_GetWDTConfig(IntPtr bComPort, short iAddr, ref byte Enwdt, ref byte times,
        short iCheckSum, ushort wTimeout);

        /// <summary>
        /// Takes Enwdt and times by value, the same pair that hart_GetWDTConfig returns through
        /// refs.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_SetWDTConfig")]
        public static extern int hart_SetWDTConfig(IntPtr bComPort, short iAddr, byte Enwdt, byte times,
        short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_SetZeroCal")]
        public static extern int hart_SetZeroCal(IntPtr bComPort, short iAddr, byte ch,
        short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_SetFullCal")]
        public static extern int hart_SetFullCal(IntPtr bComPort, short iAddr, byte ch,
        short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ClrAllChHLVal")]
        public static extern int hart_ClrAllChHLVal(IntPtr bComPort, short iAddr, byte HLState,
        short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ClrChHLVal")]
        public static extern int hart_ClrChHLVal(IntPtr bComPort, short iAddr, byte HLState, byte ch,
        short iCheckSum, ushort wTimeout);

        /// <summary>
        /// The f and h variants differ only in output type, float versus ushort, passed by ref.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_ReadChHLfVal")]
        public static extern int hart_ReadChHLfVal(IntPtr bComPort, short iAddr, byte HLState,
        byte ch, ref float fVal, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChHLhVal")]
        public static extern int hart_ReadChHLhVal(IntPtr bComPort, short iAddr, byte HLState,
        byte ch, ref ushort hVal, short iCheckSum, ushort wTimeout);

        /// <summary>
        /// The array goes as a pointer with no count, so the caller must size it for every value
        /// the native side writes.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_ReadAllChHLfVal")]
        public static extern int hart_ReadAllChHLfVal(IntPtr bComPort, short iAddr, byte HLState,
        float[] fVal, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllChHLhVal")]
        public static extern int hart_ReadAllChHLhVal(IntPtr bComPort, short iAddr, byte HLState,
        ushort[] hVal, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChfVal")]
        public static extern int hart_ReadChfVal(IntPtr bComPort, short iAddr, byte ch,
        ref float fVal, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadChhVal")]
        public static extern int hart_ReadChhVal(IntPtr bComPort, short iAddr, byte ch,
        ref ushort hVal, short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllfVal")]
        public static extern int hart_ReadAllfVal(IntPtr bComPort, short iAddr, float[] fVal,
        short iCheckSum, ushort wTimeout);

        [DllImport(DLLName, EntryPoint = "hart_ReadAllhVal")]
        public static extern int hart_ReadAllhVal(IntPtr bComPort, short iAddr, ushort[] hVal,
        short iCheckSum, ushort wTimeout);

        /// <summary>
        /// The only winpachart.dll import without a port handle, so it can be called before
        /// uart_Open.
        /// </summary>
        [DllImport(DLLName, EntryPoint = "hart_GetLibVer")]
        public static extern int hart_GetLibVer();/* Get Lib Version*/

        // constants
        public const int NOERR = 0;

        /// <summary>
        /// Negative codes from -1 to -8, plus -98 and -99; they don't overlap the positive codes
        /// below.
        /// </summary>
        public const int impossible_er = -99;
        public const int para_mismatch_er = -98;
        public const int response_er = -8;
        public const int check_sum_er = -7; /* checksum error */
        public const int rece_cmd_er = -6; /* received command packet error  */
        public const int addr_burst_er = -5; /* burst error   */
        public const int addr_master_er = -4;  /* master address error  */
        public const int delimiter_er = -3;  /* header error  */
        public const int rdata_tooshort_er = -2;  /* received data size error  */
        public const int timeout_er = -1; /*  command timeout error  */

        /// <summary>
        /// CheckSumError (7) and check_sum_er (-7) are separate values; a comparison must use the
        /// one matching the sign of the returned code.
        /// </summary>
        public const int CheckSumError = 0x7;
        public const int _ResultStrCheckError = 0xC;
        public const int _CmdError = 0xd;
        public const int _UnderInputRange = 19;      /* the input signal is under input range. */
        public const int _ExceedInputRange = 20;     /* the input signal exceeds the input range. */

        public const int _FORMATERROR = 50;
        public const int RECEIVEING = 51;
        public const int _FORMATNOTMATCH = 52;

        public const int _ComPortNotOpen = 8;
        public const int _TimeOut = 15;

        public const int ComInUse_Err = 25;		/* Com port is already in use */
        public const int ComInUseOrInvalid_Err = 65533;    /*'Com port is already in use or Invalid Com port number   */

        /*For UART error Code*/
        public const int _PAC_ERR_UART_BASE = 0x14000;
        /// <summary>
        /// Each UART code is the base plus an offset, for example 0x14000 + 0x01 = 0x14001, running
        /// up to 0x14008 for _PAC_ERR_UART_INVALID_VALUE.
        /// </summary>
        public const int _PAC_ERR_UART_CHECKSUM = (_PAC_ERR_UART_BASE + 0x01);
        public const int _PAC_ERR_UART_READ_TIMEOUT = (_PAC_ERR_UART_BASE + 0x02);
        public const int _PAC_ERR_UART_RESPONSE = (_PAC_ERR_UART_BASE + 0x03);
        public const int _PAC_ERR_UART_UNDER_INPUT_RANGE = (_PAC_ERR_UART_BASE + 0x04);
        public const int _PAC_ERR_UART_EXCEED_INPUT_RANGE = (_PAC_ERR_UART_BASE + 0x05);
        public const int _PAC_ERR_UART_OPEN_FAILED = (_PAC_ERR_UART_BASE + 0x06);
        public const int _PAC_ERR_UART_GET_COMM_STATUS_ERROR = (_PAC_ERR_UART_BASE + 0x07);
        public const int _PAC_ERR_UART_INVALID_VALUE = (_PAC_ERR_UART_BASE + 0x08);

        /*
         * for PAC series slot number define
         */
        public const int SLOT0 = 0x100;/* The First Slot (Right after the CPU) on the Local I/O Unit */
        /// <summary>
        /// Each slot is 0x100 plus its index, so SLOT1 = 0x101 and SLOT7 = 0x107 (263), which fits
        /// in a short.
        /// </summary>
        public const int SLOT1 = 0x101;/* The Second Slot on the Local I/O Unit */
        public const int SLOT2 = 0x102;/* The Third Slot on the Local I/O Unit  */
        public const int SLOT3 = 0x103;/* The Forth Slot on the Local I/O Unit  */
        public const int SLOT4 = 0x104;/* The Fifth Slot on the Local I/O Unit  */
        public const int SLOT5 = 0x105;/* The Sixth Slot on the Local I/O Unit  */
        public const int SLOT6 = 0x106;/* The Seventh Slot on the Local I/O Unit  */
        public const int SLOT7 = 0x107;/* The Eighth Slot on the Local I/O Unit  */

    }


}
