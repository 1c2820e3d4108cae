/*
 * Declares the COM-imported SMS message coclass with a single extern Delete method, which the
 * runtime forwards to the COM object by DispId.
 */
using System;

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MFB181
{
[ComImport, Guid("D0EAA7A7-AC68-4C33-8097-53933D7F2838"), ClassInterface((short)0)]
    public partial class FBSmsMessageClass : _FBSmsMessage, FBSmsMessage
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        public virtual extern void Delete();
    }
}
