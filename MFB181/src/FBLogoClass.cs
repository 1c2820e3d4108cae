/*
 * Declares a COM-imported logo coclass whose members have no managed bodies. Each extern
 * InternalCall method is dispatched by the runtime to the COM object under its DispId, and string
 * arguments are marshalled as BSTRs. The class implements both _FBLogo and FBLogo, so callers can
 * hold it through either interface. The work behind every call happens in the COM component, not
 * in this class.
 */
using System;

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MFB181
{
[ComImport, Guid("01A1553A-38EA-480C-9BC6-E25A2EF6EB68")]
    [ClassInterface((short)0)]
    public class FBLogoClass : _FBLogo, FBLogo
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000C)]
        public virtual extern void ReadFile([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        public virtual extern void WriteFile([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000E)]
        public virtual extern void ReadBmp([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000F)]
        public virtual extern void WriteBmp([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030010)]
        public virtual extern void Upload();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030011)]
        public virtual extern void Download([In] fbLogoType iType, [In] short iLocation = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        public virtual extern void SendAsSMS([In, MarshalAs(UnmanagedType.BStr)] string sDestination);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        public virtual extern void SendSiemensOta([In, MarshalAs(UnmanagedType.BStr)] string sDestination);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern bool GetLastReceived();
    }
}
