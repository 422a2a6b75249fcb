/*
 * Callback signature that takes a flag passed to native code as one byte, then a 64-bit value.
 */
namespace Signals
{
    using System.Runtime.InteropServices;

    public delegate void FlagValueHandler([MarshalAs(UnmanagedType.U1)] bool flag, long value);
}
