/*
 * Declares a COM-imported phonebook-entry coclass that implements _FBPhonebookEntry and
 * FBPhonebookEntry. Its extern methods have no managed code, and the runtime forwards each one to
 * the COM object by DispId.
 */
using System;

using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MFB181
{
[ComImport, Guid("1636E82A-4504-4A97-B36D-B175CB80EC61"),
    ClassInterface((short)0)]
    public class FBPhonebookEntryClass : _FBPhonebookEntry, FBPhonebookEntry
    {
        /// <summary>
        /// Name and number are marshalled as BSTRs, and the COM call returns a short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        public virtual extern short WriteData([In, MarshalAs(UnmanagedType.BStr)] string sName, [In, MarshalAs(UnmanagedType.BStr)] string sNumber, [In] short iGroup);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        public virtual extern void Delete();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern void ManualRead();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        public virtual extern void ManualSave();
    }
}
