/*
 * Declares a COM-imported ringtone coclass that implements _FBRingTone and FBRingTone. The runtime
 * forwards its extern methods to the COM object by DispId. Besides plain methods, it exposes an
 * indexed Note property through a get_/set_ accessor pair.
 */
using System;

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MFB181
{
[ComImport, Guid("A7945182-EA5F-4114-925E-CD5890F19FB4"),
    ClassInterface((short)0)]
    public class FBRingToneClass : _FBRingTone, FBRingTone
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000A)]
        public virtual extern void ReadFile([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000B)]
        public virtual extern void WriteFile([In, MarshalAs(UnmanagedType.BStr)] string sFileName);
        /// <summary>
        /// Omitting iDirect passes 0 to the COM call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000C)]
        public virtual extern void Upload([In] short iDirect = 0);

        /// <summary>
        /// SpecialName marks this as a property accessor. It shares DispId 0x68030004 with
        /// set_Note, so both reach the same COM property, indexed by iNote.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030004)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Note([In] short iNote);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030004)]
        public virtual extern void set_Note([In] short iNote, [In, MarshalAs(UnmanagedType.BStr)] string p1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        public virtual extern void SendAsSMS([In, MarshalAs(UnmanagedType.BStr)] string sDestination);
        /// <summary>
        /// Omitting Device selects fbPlayRingtoneMidi.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000E)]
        public virtual extern void Play([In] fbPlayRingtone Device = fbPlayRingtone.fbPlayRingtoneMidi);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000F)]
        public virtual extern void StopPlayback();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030011)]
        public virtual extern bool GetLastReceived();
    }
}
