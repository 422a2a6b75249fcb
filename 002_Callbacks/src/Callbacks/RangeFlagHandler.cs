/*
 * Callback signature that takes a start and end integer, plus a flag passed to native code as one
 * byte.
 */
namespace Callbacks
{
    using System.Runtime.InteropServices;

    public delegate void RangeFlagHandler(int start, int end, [MarshalAs(UnmanagedType.U1)] bool flag);
}
