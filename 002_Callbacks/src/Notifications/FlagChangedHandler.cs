/*
 * Callback signature that takes an integer index, plus a flag passed to native code as one byte.
 */
namespace Notifications
{
    using System.Runtime.InteropServices;

    public delegate void FlagChangedHandler(int index, [MarshalAs(UnmanagedType.U1)] bool flag);
}
