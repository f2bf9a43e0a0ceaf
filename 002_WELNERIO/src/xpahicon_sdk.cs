/*
 * Declares the P/Invoke bindings, status codes and frame structs for a native serial and HART
 * library pair. A caller opens a port with uart_Open, passes the returned handle as bComPort to
 * each hart_ call together with a module address, checksum and timeout value, and closes the
 * handle with uart_Close when finished. Each hart_ call returns an int status to compare against
 * the constants here, and writes its results into ref arguments or caller-supplied arrays.
 * HTSendFrame and HTRecvFrame are copied field by field into native memory, so their field order
 * and array lengths form the binary contract.
 */
using System;

using System.Runtime.InteropServices;

namespace WELNERIO
{
	public class HTIO_SDK
	{
		// Define all of cmd and constant.
        public static readonly ushort HTADDR_SIZE = 5;
        /// <summary>
        /// These two sizes repeat the values in HTFrame and in the SizeConst attributes of the
        /// frame structs, and all of them must stay equal.
        /// </summary>
        public static readonly ushort HTDATA_SIZE = 255;
		/// <summary>
		/// uart_Open and uart_Close load from this library, and every hart_ entry point loads from
		/// the one below.
		/// </summary>
		private const string DLLPACName = "xpacsdk.dll";
		private const string DLLName = "xpachart.dll";

		/// <summary>
		/// The codes fall into three families: negative values from -99 to -1, small positive
		/// values, and UART codes offset from a base. No code in this class maps one family to
		/// another.
		/// </summary>
		public const int NOERR = 0;

		public const int impossible_er = -99;
		public const int para_mismatch_er = -98;
		public const int response_er = -8;
		public const int check_sum_er = -7;
		public const int rece_cmd_er = -6;
		public const int addr_burst_er = -5;
		public const int addr_master_er = -4;
		public const int delimiter_er = -3;
		public const int rdata_tooshort_er = -2;

		/// <summary>
		/// timeout_er (-1) and _TimeOut (15) are distinct values, so a timeout check must match the
		/// code the particular call returns.
		/// </summary>
		public const int timeout_er = (-1);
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
		public const int ComInUseOrInvalid_Err = 0xFFFD;
		/// <summary>
		/// Each UART code is the base plus an offset, e.g. _PAC_ERR_UART_READ_TIMEOUT = 0x14000 + 2
		/// = 0x14002 (81922).
		/// </summary>
		public const int _PAC_ERR_UART_BASE = (0x00014000);
		public const int _PAC_ERR_UART_CHECKSUM = (_PAC_ERR_UART_BASE + 1);
		public const int _PAC_ERR_UART_READ_TIMEOUT = (_PAC_ERR_UART_BASE + 2);
		public const int _PAC_ERR_UART_RESPONSE = (_PAC_ERR_UART_BASE + 3);
		public const int _PAC_ERR_UART_UNDER_INPUT_RANGE = (_PAC_ERR_UART_BASE + 4);
		public const int _PAC_ERR_UART_EXCEED_INPUT_RANGE = (_PAC_ERR_UART_BASE + 5);
		public const int _PAC_ERR_UART_OPEN_FAILED = (_PAC_ERR_UART_BASE + 6);
		public const int _PAC_ERR_UART_GET_COMM_STATUS_ERROR = (_PAC_ERR_UART_BASE + 7);
		public const int _PAC_ERR_UART_INVALID_VALUE = (_PAC_ERR_UART_BASE + 8);

		/// <summary>
		/// Each slot value is 0x100 plus the slot index, e.g. SLOT3 = 0x103 (259).
		/// </summary>
		public const int SLOT0 = 0x100;
		public const int SLOT1 = 0x101;
		public const int SLOT2 = 0x102;
		public const int SLOT3 = 0x103;
		public const int SLOT4 = 0x104;
		public const int SLOT5 = 0x105;
		public const int SLOT6 = 0x106;
		public const int SLOT7 = 0x107;


		// API functions declaration.
		[DllImport(DLLPACName, EntryPoint = "uart_Open")]
		public static extern IntPtr uart_Open(Byte[] PortPar);

		/// <summary>
		/// The handle passed here must be the one uart_Open returned, and it must not be used after
		/// this call.
		/// </summary>
		[DllImport(DLLPACName, EntryPoint = "uart_Close")]
		public static extern short uart_Close(IntPtr cPort);

		/// <summary>
		/// The native code writes its result into InBuf, so the caller must allocate that array
		/// before the call.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_GetModuleName")]
		public static extern int hart_GetModuleName(IntPtr bComPort, short iAddr, Byte[] InBuf, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_GetFwVersion")]
		public static extern int hart_GetFwVersion(IntPtr bComPort, short iAddr, Byte[] InBuf, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// The status byte is passed by reference, and the native code fills it in. The two calls
		/// that follow work the same way.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_GetModRstSta")]
		public static extern int hart_GetModRstSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_GetModInitSta")]
		public static extern int hart_GetModInitSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_GetModDBSta")]
		public static extern int hart_GetModDBSta(IntPtr bComPort, short iAddr, ref byte status, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// The frame's addr and data arrays must already exist at exactly 5 and 255 bytes, because
		/// ByValArray marshaling copies a fixed count. HTFrame's constructor allocates them that
		/// way.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_Send")]
		public static extern int hart_Send(IntPtr bComPort, short iAddr, ref HTSendFrame HTFrame, byte ch, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// Passing the struct by ref marshals it in both directions, so fields written by the
		/// native side, including the data length and response code, come back to the caller.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_Recv")]
		public static extern int hart_Recv(IntPtr bComPort, short iAddr, ref HTRecvFrame HTFrame, byte ch, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_GetWDTStatus")]
		public static extern int hart_GetWDTStatus(IntPtr bComPort, short iAddr, ref ushort status, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_RstWDTStatus")]
		public static extern int hart_RstWDTStatus(IntPtr bComPort, short iAddr, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// Both configuration values come back through ref arguments, while hart_SetWDTConfig below
		/// takes the same pair by value.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_GetWDTConfig")]
		public static extern int hart_GetWDTConfig(IntPtr bComPort, short iAddr, ref byte Enwdt, ref byte times, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_SetWDTConfig")]
		public static extern int hart_SetWDTConfig(IntPtr bComPort, short iAddr, byte Enwdt, byte times, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_SetZeroCal")]
		public static extern int hart_SetZeroCal(IntPtr bComPort, short iAddr, byte ch, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_SetFullCal")]
		public static extern int hart_SetFullCal(IntPtr bComPort, short iAddr, byte ch, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ClrAllChHLVal")]
		public static extern int hart_ClrAllChHLVal(IntPtr bComPort, short iAddr, byte HLState, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ClrChHLVal")]
		public static extern int hart_ClrChHLVal(IntPtr bComPort, short iAddr, byte HLState, byte ch, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// The fVal and hVal variants differ only in output type: a float versus a ushort.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_ReadChHLfVal")]
		public static extern int hart_ReadChHLfVal(IntPtr bComPort, short iAddr, byte HLState, byte ch, ref float fVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadChHLhVal")]
		public static extern int hart_ReadChHLhVal(IntPtr bComPort, short iAddr, byte HLState, byte ch, ref ushort hVal, short iCheckSum, ushort wTimeout);
		
		/// <summary>
		/// The caller supplies the output array and must size it for every channel the module
		/// reports.
		/// </summary>
		[DllImport(DLLName, EntryPoint = "hart_ReadAllChHLfVal")]
		public static extern int hart_ReadAllChHLfVal(IntPtr bComPort, short iAddr, byte HLState, float[] fVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadAllChHLhVal")]
		public static extern int hart_ReadAllChHLhVal(IntPtr bComPort, short iAddr, byte HLState, ushort[] hVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadChfVal")]
		public static extern int hart_ReadChfVal(IntPtr bComPort, short iAddr, byte ch, ref float fVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadChhVal")]
		public static extern int hart_ReadChhVal(IntPtr bComPort, short iAddr, byte ch, ref ushort hVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadAllfVal")]
		public static extern int hart_ReadAllfVal(IntPtr bComPort, short iAddr, float[] fVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_ReadAllhVal")]
		public static extern int hart_ReadAllhVal(IntPtr bComPort, short iAddr, ushort[] hVal, short iCheckSum, ushort wTimeout);
		
		[DllImport(DLLName, EntryPoint = "hart_GetLibVer")]
		public static extern int hart_GetLibVer();
	}

    /// <summary>
    /// A C# struct has sequential layout by default, so reordering or inserting fields changes the
    /// bytes the native library reads.
    /// </summary>
    public struct HTSendFrame
	{
		public byte preamble;
		public byte delimeter;
		/// <summary>
		/// SizeConst has to be a compile-time constant, so it repeats 5 instead of referencing the
		/// static readonly HTADDR_SIZE.
		/// </summary>
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
		public byte[] addr;	/* sub areas 5 */
		public byte cmd;
		/// <summary>
		/// As with addr, 255 is written out here and must match HTDATA_SIZE.
		/// </summary>
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
		public byte[] data;
		public ushort SdataLen;
	};

	/// <summary>
	/// Its layout matches HTSendFrame up to the data array, and a length field and response_code
	/// follow it.
	/// </summary>
	public struct HTRecvFrame
	{
		public byte preamble;
		public byte delimeter;
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 5)]
		public byte[] addr;	/* sub areas 5 */
		public byte cmd;
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 255)]
		public byte[] data;
		public ushort Rdatalen;
		public ushort response_code;
	};
}
