/*
 * Declares two COM import interfaces, FBSms___v0 and FBSms___v1, through which managed code drives
 * an SMS component that lives outside the CLR. Settings are read and written as properties, the
 * message boxes are reached as FBSmsBox objects, and sending is done by the Send methods that
 * return a bool. Both interfaces carry the same members with the same dispatch identifiers and
 * differ only in their GUID, so casting a COM object to one or the other makes the runtime query
 * it for that interface identifier. No managed bodies exist: the runtime forwards each call to the
 * COM object, marshalling strings as BSTR and box results as COM interface pointers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable CS1591

namespace MFB181
{
    /// <summary>
    /// ComImport without an InterfaceType attribute makes the runtime treat the interface as dual,
    /// so early-bound calls go through vtable slots assigned by declaration order. Keep the
    /// members, and get before set within each property, in exactly this order, or calls land on
    /// the wrong COM method. The Guid is the identifier passed to QueryInterface when a COM object
    /// is cast to this type, and a cast on an object that lacks it throws InvalidCastException.
    /// </summary>
    [ComImport]
    [TypeLibType((short)0x0010)]
    [Guid("344870DA-1165-4671-9D3F-C4463629551E")]
    public interface FBSms___v0
    {
        /// <summary>
        /// DispId is the member's dispatch identifier, used when it is invoked by name through
        /// IDispatch; it has to match the component's own number, and the same value is repeated on
        /// each accessor.
        /// </summary>
        [DispId(1745027086)]
        short SMSSettingSet
        {
            // InternalCall marks the accessor as supplied by the runtime, so there is no managed
            // body, and any checking of the value happens inside the COM object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027086)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027086)]
            [param: In]
            set;
        }

        /// <summary>
        /// The string crosses as a BSTR both ways: the getter's BSTR is converted to a managed
        /// string, and the setter converts the assigned string to a BSTR for the call.
        /// </summary>
        [DispId(1745027085)]
        string SMSMessageCenter
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027085)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027085)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027084)]
        int TimeOut
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027084)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027084)]
            [param: In]
            set;
        }

        [DispId(1745027083)]
        int SendDelay
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027083)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027083)]
            [param: In]
            set;
        }

        [DispId(1745027082)]
        byte PID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027082)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027082)]
            [param: In]
            set;
        }

        [DispId(1745027081)]
        byte DCS
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027081)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027081)]
            [param: In]
            set;
        }

        /// <summary>
        /// Only a getter is declared, as for Outbox and DeliveryNotifications, so assigning it does
        /// not compile; the returned interface pointer is wrapped as an FBSmsBox runtime callable
        /// wrapper.
        /// </summary>
        [DispId(1745027080)]
        FBSmsBox Inbox
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027080)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1745027079)]
        FBSmsBox Outbox
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027079)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1745027078)]
        FBSmsBox DeliveryNotifications
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027078)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Like TotalMessages, Waiting and LastError, this has only a getter, so its value comes
        /// from the COM object and cannot be set from managed code.
        /// </summary>
        [DispId(1745027077)]
        short UnreadMessages
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027077)]
            get;
        }

        [DispId(1745027076)]
        short TotalMessages
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027076)]
            get;
        }

        [DispId(1745027075)]
        int CodePage
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027075)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027075)]
            [param: In]
            set;
        }

        [DispId(1745027074)]
        bool Waiting
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027074)]
            get;
        }

        [DispId(1745027073)]
        bool MustWait
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027073)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027073)]
            [param: In]
            set;
        }

        /// <summary>
        /// The bool result is marshalled as a VARIANT_BOOL, the COM interop default. The defaults
        /// for iSmsClass and bAskDeliveryNotification are inserted by the C# compiler at each call
        /// site, so SendMessage(dest, text) sends fbSmsClassNormal and false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809360)]
        bool SendMessage(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sMessage,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        /// <summary>
        /// Same parameter shape and defaults as SendMessage; only the dispatch identifier, and so
        /// the COM method reached, differs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809361)]
        bool SendUnicode(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sMessage,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        bool SendSiemensOta(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sFile,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        void Refresh();

        [DispId(1745027072)]
        short LastError
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027072)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool SendWapLink(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sLinkName,
            [In] [MarshalAs(UnmanagedType.BStr)] string sLinkUrl);

        /// <summary>
        /// sSettingsXml is typed object and marshalled as UnmanagedType.Struct, which is a VARIANT,
        /// so whatever value the caller passes is converted to a VARIANT rather than a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool SendWapSettings(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.Struct)] object sSettingsXml);

        /// <summary>
        /// Payload and user data header travel as two separate BSTR strings, and the managed side
        /// passes the hex text through without converting it to bytes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool SendHex(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sHexData,
            [In] [MarshalAs(UnmanagedType.BStr)] string sHexUDH,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);
    }

    /// <summary>
    /// Repeats the member list, dispatch identifiers and marshalling of FBSms___v0 under a
    /// different interface identifier; the two declarations are independent, so a change to one is
    /// not carried to the other and must match the component's layout for this GUID.
    /// </summary>
    [ComImport]
    [Guid("03987CD1-C601-49D6-BAF7-E2E3101475AE")]
    [TypeLibType((short)0x0010)]
    public interface FBSms___v1
    {
        /// <summary>
        /// Property order and accessor order repeat FBSms___v0 so that the vtable slots line up
        /// with this interface's COM layout.
        /// </summary>
        [DispId(1745027086)]
        short SMSSettingSet
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027086)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027086)]
            [param: In]
            set;
        }

        [DispId(1745027085)]
        string SMSMessageCenter
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027085)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027085)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027084)]
        int TimeOut
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027084)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027084)]
            [param: In]
            set;
        }

        [DispId(1745027083)]
        int SendDelay
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027083)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027083)]
            [param: In]
            set;
        }

        [DispId(1745027082)]
        byte PID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027082)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027082)]
            [param: In]
            set;
        }

        [DispId(1745027081)]
        byte DCS
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027081)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027081)]
            [param: In]
            set;
        }

        /// <summary>
        /// Getter only, returning the box as a COM interface wrapped in an FBSmsBox runtime
        /// callable wrapper, as in FBSms___v0.
        /// </summary>
        [DispId(1745027080)]
        FBSmsBox Inbox
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027080)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1745027079)]
        FBSmsBox Outbox
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027079)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1745027078)]
        FBSmsBox DeliveryNotifications
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027078)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1745027077)]
        short UnreadMessages
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027077)]
            get;
        }

        [DispId(1745027076)]
        short TotalMessages
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027076)]
            get;
        }

        [DispId(1745027075)]
        int CodePage
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027075)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027075)]
            [param: In]
            set;
        }

        [DispId(1745027074)]
        bool Waiting
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027074)]
            get;
        }

        [DispId(1745027073)]
        bool MustWait
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027073)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027073)]
            [param: In]
            set;
        }

        /// <summary>
        /// As in FBSms___v0, omitted optional arguments become fbSmsClassNormal and false at the
        /// call site, and the bool result crosses as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809360)]
        bool SendMessage(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sMessage,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809361)]
        bool SendUnicode(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sMessage,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809362)]
        bool SendSiemensOta(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sFile,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809363)]
        void Refresh();

        [DispId(1745027072)]
        short LastError
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1745027072)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809365)]
        bool SendWapLink(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sLinkName,
            [In] [MarshalAs(UnmanagedType.BStr)] string sLinkUrl);

        /// <summary>
        /// The settings argument crosses as a VARIANT, unlike the string parameters in this
        /// interface, which all cross as BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809367)]
        bool SendWapSettings(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.Struct)] object sSettingsXml);

        /// <summary>
        /// Last member of the interface, so it occupies the final vtable slot; a new member added
        /// above it would shift this slot and send calls to the wrong COM method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809369)]
        bool SendHex(
            [In] [MarshalAs(UnmanagedType.BStr)] string sDest,
            [In] [MarshalAs(UnmanagedType.BStr)] string sHexData,
            [In] [MarshalAs(UnmanagedType.BStr)] string sHexUDH,
            [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal,
            [In] bool bAskDeliveryNotification = false);
    }
}
