/*
 * Holds one send frame and one receive frame for the HART calls, allocating their address and data
 * buffers at the fixed lengths the native frame layout declares.
 */
namespace WELNERIO
{
    public class HTFrame
    {
        public static readonly ushort HTADDR_SIZE = 5;
        public static readonly ushort HTDATA_SIZE = 255;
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
}
