/*
 * Declares COM interop types that let .NET code drive a native phone control: sending SMS and WAP
 * content, calls and DTMF, connection, phonebook, speed dial, profiles and logo pictures. Every
 * member is extern or interface-only, so the CLR forwards each call to the registered COM object
 * identified by the Guid on its type. Property accessors and methods carry DispIds that must match
 * the native type library for late-bound IDispatch calls to work. Objects returned by the control,
 * such as FBSmsBox or FBPhonebookEntry, come back as COM interfaces rather than managed objects.
 */
namespace MFB181
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;
    using stdole;

    /// <summary>
    /// The interface has no InterfaceType attribute, so the runtime treats it as dual, and member
    /// order defines the vtable slots. Reordering, inserting or removing a member shifts every
    /// later slot, and calls through the vtable would then reach the wrong native function even
    /// though the DispIds still match.
    /// </summary>
    [ComImport, Guid("E61CDAB8-250E-481A-8055-678DFEA8BE7C"), TypeLibType((short) 0x10)]
    public interface FBSms___v2
    {
        /// <summary>
        /// A getter and a setter share one DispId, as a COM property get/put pair does, so both
        /// accessors must keep the same value.
        /// </summary>
        [DispId(0x6803000e)]
        short SMSSettingSet { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000e)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000e)] [param: In] set; }
        /// <summary>
        /// The BStr marshalling turns the managed string into a COM BSTR on set and back into a
        /// managed string on get.
        /// </summary>
        [DispId(0x6803000d)]
        string SMSMessageCenter { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000d)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000d)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(0x6803000c)]
        int TimeOut { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000c)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000c)] [param: In] set; }
        [DispId(0x6803000b)]
        int SendDelay { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000b)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000b)] [param: In] set; }
        [DispId(0x6803000a)]
        byte PID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000a)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000a)] [param: In] set; }
        [DispId(0x68030009)]
        byte DCS { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] [param: In] set; }
        /// <summary>
        /// Inbox, Outbox and DeliveryNotifications are read-only and return the control's own box
        /// objects as COM interfaces, so callers reach messages through these objects rather than
        /// through lists held on this interface.
        /// </summary>
        [DispId(0x68030008)]
        FBSmsBox Inbox { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x68030007)]
        FBSmsBox Outbox { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x68030006)]
        FBSmsBox DeliveryNotifications { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// UnreadMessages and TotalMessages are 16-bit values, so counts come back as short and
        /// need widening before mixing with int arithmetic.
        /// </summary>
        [DispId(0x68030005)]
        short UnreadMessages { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] get; }
        [DispId(0x68030004)]
        short TotalMessages { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] get; }
        [DispId(0x68030003)]
        int CodePage { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [param: In] set; }
        [DispId(0x68030002)]
        bool Waiting { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; }
        /// <summary>
        /// MustWait can be set, while Waiting next to it is read-only, so callers cannot assign
        /// Waiting directly.
        /// </summary>
        [DispId(0x68030001)]
        bool MustWait { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [param: In] set; }
        /// <summary>
        /// The optional parameters let C# callers pass only destination and text, in which case the
        /// call uses fbSmsClassNormal and asks for no delivery notification. The bool result
        /// reports success, and LastError holds a short error code to read afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030010)]
        bool SendMessage([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sMessage, [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, [In] bool bAskDeliveryNotification = false);
        /// <summary>
        /// SendUnicode takes the same arguments and defaults as SendMessage, so callers can switch
        /// between the two without changing the call site.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030011)]
        bool SendUnicode([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sMessage, [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, [In] bool bAskDeliveryNotification = false);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030012)]
        bool SendSiemensOta([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sFile, [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, [In] bool bAskDeliveryNotification = false);
        /// <summary>
        /// Refresh takes no arguments and returns nothing, so any new state can only be seen by
        /// reading the properties again afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        void Refresh();
        /// <summary>
        /// LastError is read-only and declared after Refresh, which fixes its vtable position
        /// between Refresh and SendWapLink.
        /// </summary>
        [DispId(0x68030000)]
        short LastError { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; }
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        bool SendWapLink([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sLinkName, [In, MarshalAs(UnmanagedType.BStr)] string sLinkUrl);
        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals it as a COM VARIANT. A string, null
        /// or another VARIANT-compatible value can therefore be passed, and the native side decides
        /// which it accepts.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        bool SendWapSettings([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.Struct)] object sSettingsXml);
        /// <summary>
        /// SendHex takes the message body and the user data header as two separate hex strings. It
        /// is the only send method with both a data part and a header part.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030019)]
        bool SendHex([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sHexData, [In, MarshalAs(UnmanagedType.BStr)] string sHexUDH, [In] fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, [In] bool bAskDeliveryNotification = false);
    }

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so callers reach this coclass
    /// only through _FBWapLink and FBWapLink. The Guid is the CLSID that activation uses.
    /// </summary>
    [ComImport, Guid("C29D050D-283D-496B-8790-D52B4FF90A63"), ClassInterface(ClassInterfaceType.None)]
    public class FBWapLinkClass : _FBWapLink, FBWapLink
    {
        /// <summary>
        /// With MethodCodeType.Runtime and InternalCall there is no managed body; the runtime
        /// routes the call to the COM object through the implemented interface. The DispId must
        /// equal the one on FBWapLink___v0.Delete.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030005)]
        public virtual extern void Delete();
        /// <summary>
        /// DispId 0x6003000a matches SendAsSMS on FBWapLink___v0, so a late-bound call by either
        /// route reaches the same native method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000a)]
        public virtual extern void SendAsSMS([In, MarshalAs(UnmanagedType.BStr)] string sDestination);
    }

    /// <summary>
    /// Like FBSms___v2, this interface is dual by default, so the declaration order of LinkName,
    /// LinkURL, Delete, LastError and SendAsSMS is the native slot order.
    /// </summary>
    [ComImport, Guid("4E57F96F-C16F-4BB1-B042-93557D68EE72"), TypeLibType((short) 0x10)]
    public interface FBWapLink___v0
    {
        [DispId(0x68030001)]
        string LinkName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(0x68030000)]
        string LinkURL { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Delete returns nothing, so whether it worked can only be checked through LastError
        /// afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        void Delete();
        [DispId(0x68030007)]
        short LastError { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get; }
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000a)]
        void SendAsSMS([In, MarshalAs(UnmanagedType.BStr)] string sDestination);
    }

    /// <summary>
    /// The collection coclass exposes Refresh and Save, so changes to links are pushed to the
    /// native side by Save and reloaded by Refresh.
    /// </summary>
    [ComImport, Guid("2F7984C6-38CB-4637-990E-BFBD4E549C96"), ClassInterface(ClassInterfaceType.None)]
    public class FBWapLinksClass : _FBWapLinks, FBWapLinks
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030001)]
        public virtual extern void Refresh();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030002)]
        public virtual extern void Save();
    }

    [ComImport, ComSourceInterfaces("MFB181.__MFB181Control\0\0"), Guid("5BC20B37-F379-46B2-98D8-F9AFF6C0F52E"), ClassInterface(ClassInterfaceType.None), TypeLibType((short) 0x20)]
    public partial class MFB181ControlClass : _MFB181Control, MFB181Control, __MFB181Control_Event
    {
        /// <summary>
        /// Each extern method here is bound to the COM object by the runtime. The DispId ties it to
        /// the matching member of the native control, and the bool result reports whether the
        /// control accepted the send.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002a)]
        public virtual extern bool SendSMSMessage([In, MarshalAs(UnmanagedType.BStr)] string sDest, [In, MarshalAs(UnmanagedType.BStr)] string sMessage);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002b)]
        public virtual extern bool SendProfile([In, MarshalAs(UnmanagedType.BStr)] string sName, [In, MarshalAs(UnmanagedType.BStr)] string sDest);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002c)]
        public virtual extern bool SendVCard([In, MarshalAs(UnmanagedType.BStr)] string sVCard, [In, MarshalAs(UnmanagedType.BStr)] string sDest);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002d)]
        public virtual extern void VoiceCall([In, MarshalAs(UnmanagedType.BStr)] string sNumber);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002e)]
        public virtual extern void HangUp();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002f)]
        public virtual extern void Answer();
        /// <summary>
        /// Omitting the argument passes false, so a plain Reset() requests the non-hard form.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030030)]
        public virtual extern void Reset([In] bool HardReset = false);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030031)]
        public virtual extern void SendDtmf([In, MarshalAs(UnmanagedType.BStr)] string sNumber);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030032)]
        public virtual extern void SendKeys([In, MarshalAs(UnmanagedType.BStr)] string sKeystrokes);
        /// <summary>
        /// Called with no arguments, it opens "COM1" with fbConnectionSerial. Disconnect is its
        /// counterpart for closing the link.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030039)]
        public virtual extern bool Connect([In, MarshalAs(UnmanagedType.BStr)] string sComport = "COM1", [In] fbConnectionType ConnectionType = fbConnectionType.fbConnectionSerial);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003a)]
        public virtual extern void Disconnect();
        /// <summary>
        /// RaiseError appears as explicit get_ and set_ methods with SpecialName and a shared
        /// DispId, which mirrors a COM property get/put pair. The setter takes its value by
        /// reference, so callers must pass a variable, not a literal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030019), SpecialName]
        public virtual extern bool get_RaiseError();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030019), SpecialName]
        public virtual extern void set_RaiseError([In, Out] ref bool p0);
        /// <summary>
        /// nMessage is a 16-bit index, and nMessageType defaults to fbIncomingMessage, so omitting
        /// it reads from incoming messages. The text returns as a BSTR converted to a managed
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003b)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSMSMessage([In] short nMessage, [In] fbSMSMessageType nMessageType = fbSMSMessageType.fbIncomingMessage);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003c)]
        public virtual extern void EnableNetMonitorEngineering();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003d)]
        public virtual extern void EnableNetMonitorFieldTest();
        /// <summary>
        /// The result comes back as a VARIANT mapped to object, so callers must check its runtime
        /// type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003e)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object DisableNetMonitor();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030044)]
        public virtual extern void About();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030045)]
        public virtual extern void SetStartupText([In, MarshalAs(UnmanagedType.BStr)] string sText);
        /// <summary>
        /// C# cannot declare named properties that take arguments, so these indexed COM properties
        /// are exposed as get_ methods carrying SpecialName. iLocation is a 16-bit slot number
        /// passed straight to the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030015), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern FBSpeedDial get_SpeedDial([In] short iLocation);
        /// <summary>
        /// iMemoryType defaults to fbSimMemory, so get_PhoneBook(5) reads slot 5 of SIM memory.
        /// get_PhoneBookSize and get_PhoneBookUsed use the same default, so they describe that same
        /// store unless another type is given.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030014), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern FBPhonebookEntry get_PhoneBook([In] short iLocation, [In] fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030013), SpecialName]
        public virtual extern int get_PhoneBookSize([In] fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030012), SpecialName]
        public virtual extern int get_PhoneBookUsed([In] fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030010), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern FBPhoneProfile get_PhoneProfile([In] short iLocation);
        /// <summary>
        /// Takes a name and a key as two BSTRs and returns whether the control accepted them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030047)]
        public virtual extern bool SetLicense([In, MarshalAs(UnmanagedType.BStr)] string sName, [In, MarshalAs(UnmanagedType.BStr)] string sLicenseKey);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030048)]
        public virtual extern void Beep();
        /// <summary>
        /// The picture is passed by reference as a COM interface. Optional with
        /// DefaultParameterValue lets callers omit the last two arguments, and iBrightnessThreshold
        /// then becomes 0x80, that is 128. lScreenColor is marshalled as a VARIANT, so its default
        /// integer arrives boxed in one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030049)]
        public virtual extern void SetLogoPicture([In, Out, MarshalAs(UnmanagedType.Interface)] ref StdPicture Picture, [In, Optional, DefaultParameterValue((short) 0x80)] short iBrightnessThreshold, [Optional, DefaultParameterValue(0xff00ff), MarshalAs(UnmanagedType.Struct), In] object lScreenColor);
        /// <summary>
        /// iBrightnessThreshold has the same default of 0x80 (128) as in SetLogoPicture, and the
        /// animation is named by a file path string instead of a picture object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003004b)]
        public virtual extern void LoadAnimation([In, MarshalAs(UnmanagedType.BStr)] string sGifFile, [In] short iBrightnessThreshold = 0x80);
    }
}
