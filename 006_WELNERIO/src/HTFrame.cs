/*
 * Pairs one send frame and one receive frame for hart_Send and hart_Recv, and allocates their byte
 * buffers in the constructor.
 */
using System;

namespace WELNERIO
{
    public class HTFrame
    {

        public HTSendFrame objHTSendFrame;
        public HTRecvFrame objHTRecvFrame;

        public HTFrame()
        {
            // These lengths match the structs' SizeConst values of 5 and 255.
            objHTSendFrame.addr = new byte[HTIO_SDK.HTADDR_SIZE];
            objHTSendFrame.data = new byte[HTIO_SDK.HTDATA_SIZE];
            objHTRecvFrame.addr = new byte[HTIO_SDK.HTADDR_SIZE];
            objHTRecvFrame.data = new byte[HTIO_SDK.HTDATA_SIZE];
        }

        #region The command constants
        public static readonly UInt16 HTADDR_SIZE = 5;
        public static readonly UInt16 HTDATA_SIZE = 255;
        #endregion
    }
}
