/*
 * Defines a COM interface, flagged FHidden in the type library, that presents an SMS message as
 * read-only properties plus a Delete method. Every property has only a getter, so values are read
 * from the COM object and cannot be set through this interface. Strings come back as BSTRs, while
 * DateTime, bool, short and the fbSmsMessageEncoding value are returned as declared.
 */
using System;

using System.Text;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MFB181
{
[ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("F695BEB4-4379-4CF6-B5AF-8D5973FBE30E")]
    public interface FBSmsMessage___v0
    {
        [DispId(0x68030007)]
        DateTime DateTime { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get; }
        [DispId(0x68030006)]
        string Text { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x68030005)]
        string Sender { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x68030004)]
        string Destination { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x68030003)]
        string SMSC { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x68030002)]
        bool SentRead { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; }
        [DispId(0x68030001)]
        fbSmsMessageEncoding Encoding { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; }
        /// <summary>
        /// Uses DispId 0x6003000D, the same ID that FBSmsMessageClass gives its Delete, so both
        /// reach one COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        void Delete();
        [DispId(0x68030000)]
        short LastError { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; }
        [DispId(0x6803000E)]
        DateTime SMSCDateTime { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)] get; }
    }
}
