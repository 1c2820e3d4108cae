// The control's interfaces, enums and event delegates, with the members that AxMFB181 and SMS Express use.
// DispIds are those of the wrapper (AxMFB181) and of the classes here; interface IIDs other than the event
// interface's are not known, so these interfaces carry none.
#pragma warning disable 626
namespace stdole
{
    /// <summary>
    /// It declares no members, so code typed against it can only hold a picture reference and hand
    /// it on, as SetLogoPicture does by ref.
    /// </summary>
    public interface StdPicture { }
}

namespace MFB181
{
    using System;
    using System.Runtime.InteropServices;
    using stdole;

    /// <summary>
    /// None of these enums sets explicit values, so members number from 0 in declaration order, and
    /// that number is what reaches the control. For example, fbClassFlash is 2 and IrDA is also 2,
    /// so reordering or inserting a member changes what is sent.
    /// </summary>
    public enum fbSmsClass { fbSmsClassNormal, fbNoClass, fbClassFlash }
    public enum fbConnectionType { fbConnectionSerial, FBUS, IrDA, fbCOMHSB, fbCOMIrDA }
    /// <summary>
    /// fbSMSMessageType and fbMemoryType each have a single member, 0, which is also the default
    /// argument of GetSMSMessage and of the phonebook calls.
    /// </summary>
    public enum fbSMSMessageType { fbIncomingMessage }
    public enum fbMemoryType { fbSimMemory }
    /// <summary>
    /// With no members, its only value without a cast is the default 0.
    /// </summary>
    public enum fbLogoType { }
    public enum fbPlayRingtone { fbPlayRingtoneMidi }
    public enum fbSmsMessageEncoding { fbText, fbUnicode, fbFlash }

    /// <summary>
    /// These delegates take the control's raw arguments, matching __MFB181Control method by method,
    /// and they are what the add_ and remove_ accessors accept. The delegates of the same names in
    /// AxMFB181 take a sender and an argument object instead.
    /// </summary>
    public delegate void __MFB181Control_SMSSendAckEventHandler(bool bAck, int iReference);
    public delegate void __MFB181Control_LogoAnimationEventHandler(short iFrame, short iFrames);
    public delegate void __MFB181Control_IncomingLogoEventHandler();
    public delegate void __MFB181Control_IncomingSMSEventHandler(int iLocation);
    public delegate void __MFB181Control_IncomingCallEventHandler(string sNumber);

    /// <summary>The control's outgoing (event) interface; its IID is the one the event provider binds to.</summary>
    [Guid("1FD9C15D-6553-4171-94FD-D05C61E8A3DD"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __MFB181Control
    {
        /// <summary>
        /// AxMFB181ControlEventMulticaster implements this interface, so adding, removing or
        /// retyping a method here needs the same change in that class and in its argument classes.
        /// </summary>
        void SMSSendAck(bool bAck, int iReference);
        void LogoAnimation(short iFrame, short iFrames);
        void IncomingLogo();
        void IncomingSMS(int iLocation);
        void IncomingCall(string sNumber);
    }

    /// <summary>The control's events as .NET events; the accessors are methods, as the event provider implements them.</summary>
    [ComEventInterface(typeof(__MFB181Control), typeof(__MFB181Control_EventProvider))]
    public interface __MFB181Control_Event
    {
        /// <summary>
        /// ComEventInterface ties this interface to the source interface __MFB181Control and to the
        /// provider type. Each event has one add_ and one remove_, and both take that event's
        /// delegate.
        /// </summary>
        void add_SMSSendAck(__MFB181Control_SMSSendAckEventHandler New);
        void remove_SMSSendAck(__MFB181Control_SMSSendAckEventHandler Old);
        void add_LogoAnimation(__MFB181Control_LogoAnimationEventHandler New);
        void remove_LogoAnimation(__MFB181Control_LogoAnimationEventHandler Old);
        void add_IncomingLogo(__MFB181Control_IncomingLogoEventHandler New);
        void remove_IncomingLogo(__MFB181Control_IncomingLogoEventHandler Old);
        void add_IncomingSMS(__MFB181Control_IncomingSMSEventHandler New);
        void remove_IncomingSMS(__MFB181Control_IncomingSMSEventHandler Old);
        void add_IncomingCall(__MFB181Control_IncomingCallEventHandler New);
        void remove_IncomingCall(__MFB181Control_IncomingCallEventHandler Old);
    }

    /// <summary>
    /// DispIds belong to one interface only. SMSSettingSet is 0x68030029 here but 0x6803000e in
    /// FBSms___v2, and LastError is 0x68030018 here but 0x68030000 there, so ids cannot be copied
    /// from one interface to another.
    /// </summary>
    public interface _MFB181Control
    {
        [DispId(0x68030029)] short SMSSettingSet { get; set; }
        [DispId(0x68030028)] fbSmsClass SMSClass { get; set; }
        [DispId(0x68030027)] string LAC { get; }
        [DispId(0x68030026)] string CellId { get; }
        [DispId(0x68030025)] string ProviderCode { get; }
        [DispId(0x68030024)] string ProviderCountry { get; }
        [DispId(0x68030023)] string ProviderSMSC { get; }
        [DispId(0x68030022)] string IMEI { get; }
        [DispId(0x68030021)] string PhoneSoftwareRev { get; }
        [DispId(0x68030020)] DateTime PhoneSoftwareDate { get; }
        [DispId(0x6803001f)] string PhoneHardwareRev { get; }
        [DispId(0x6803001e)] string PhoneModelCode { get; }
        [DispId(0x6803001d)] string PhoneModelName { get; }
        [DispId(0x6803001c)] string PhoneCapabilities { get; }
        [DispId(0x6803001a)] bool Connected { get; }
        [DispId(0x68030018)] short LastError { get; }
        [DispId(0x68030017)] bool IsAlive { get; }
        /// <summary>
        /// ProviderName comes back as a VARIANT-typed object rather than a string, so its runtime
        /// type has to be checked before use.
        /// </summary>
        [DispId(0x68030016)] object ProviderName { get; }
        [DispId(0x68030011)] FBSms SMS { get; }
        [DispId(0x6803000f)] FBLogo Logo { get; }
        [DispId(0x6803000e)] FBRingTone RingTone { get; }
        /// <summary>
        /// The phone clock and the alarm time are read-write, while AlarmEnabled below has only a
        /// getter.
        /// </summary>
        [DispId(0x6803000d)] DateTime DateTime { get; set; }
        [DispId(0x6803000c)] DateTime AlarmTime { get; set; }
        [DispId(0x6803000b)] bool AlarmEnabled { get; }
        [DispId(0x6803000a)] bool CallInProgress { get; }
        [DispId(0x68030009)] bool KeyboardLocked { get; }
        [DispId(0x68030008)] float RfLevel { get; }
        [DispId(0x68030007)] float BatteryLevel { get; }
        [DispId(0x68030006)] bool ACDCPower { get; }
        [DispId(0x68030005)] bool IncomingCallInProgress { get; }
        [DispId(0x68030004)] string CurrentCallNr { get; }
        [DispId(0x68030003)] string CurrentCallName { get; }
        [DispId(0x68030002)] bool IsLicensed { get; }
        [DispId(0x68030001)] bool AnimateLogo { get; set; }
        [DispId(0x68030000)] FBWapLinks WapLinks { get; }
        /// <summary>
        /// RaiseError sits out of id order, at 0x68030019 between LastError and Connected.
        /// MFB181ControlClass implements this getter explicitly and also exposes public
        /// get_RaiseError and set_RaiseError methods with the same id.
        /// </summary>
        [DispId(0x68030019)] bool RaiseError { get; }
        /// <summary>
        /// This is a parameterised property written as a get_ method that takes nMode. Its id is in
        /// the property range 0x6803xxxx even though it is declared like a method.
        /// </summary>
        [DispId(0x6803001b)] string get_NetmonitorScreen(short nMode);
        [DispId(0x6003002a)] bool SendSMSMessage(string sDest, string sMessage);
        [DispId(0x6003002b)] bool SendProfile(string sName, string sDest);
        [DispId(0x6003002c)] bool SendVCard(string sVCard, string sDest);
        [DispId(0x6003002d)] void VoiceCall(string sNumber);
        [DispId(0x6003002e)] void HangUp();
        [DispId(0x6003002f)] void Answer();
        [DispId(0x60030030)] void Reset(bool HardReset = false);
        [DispId(0x60030031)] void SendDtmf(string sNumber);
        [DispId(0x60030032)] void SendKeys(string sKeystrokes);
        /// <summary>
        /// C# fills in default arguments at the call site, so Connect() with no arguments passes
        /// "COM1" and fbConnectionSerial, whose value is 0.
        /// </summary>
        [DispId(0x60030039)] bool Connect(string sComport = "COM1", fbConnectionType ConnectionType = fbConnectionType.fbConnectionSerial);
        [DispId(0x6003003a)] void Disconnect();
        /// <summary>
        /// The message number is a short, and the box defaults to fbIncomingMessage.
        /// </summary>
        [DispId(0x6003003b)] string GetSMSMessage(short nMessage, fbSMSMessageType nMessageType = fbSMSMessageType.fbIncomingMessage);
        [DispId(0x6003003c)] void EnableNetMonitorEngineering();
        [DispId(0x6003003d)] void EnableNetMonitorFieldTest();
        [DispId(0x6003003e)] object DisableNetMonitor();
        [DispId(0x60030044)] void About();
        [DispId(0x60030045)] void SetStartupText(string sText);
        [DispId(0x68030015)] FBSpeedDial get_SpeedDial(short iLocation);
        /// <summary>
        /// The lookup, size and used-count calls each default to fbSimMemory, so calls that omit
        /// the type all address the same SIM store.
        /// </summary>
        [DispId(0x68030014)] FBPhonebookEntry get_PhoneBook(short iLocation, fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [DispId(0x68030013)] int get_PhoneBookSize(fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [DispId(0x68030012)] int get_PhoneBookUsed(fbMemoryType iMemoryType = fbMemoryType.fbSimMemory);
        [DispId(0x68030010)] FBPhoneProfile get_PhoneProfile(short iLocation);
        [DispId(0x60030047)] bool SetLicense(string sName, string sLicenseKey);
        [DispId(0x60030048)] void Beep();
        /// <summary>
        /// Unlike MFB181ControlClass, this declaration gives no defaults for the threshold and the
        /// screen colour, so a caller holding the interface must pass all three arguments.
        /// </summary>
        [DispId(0x60030049)] void SetLogoPicture(ref StdPicture Picture, short iBrightnessThreshold, object lScreenColor);
        /// <summary>
        /// 0x80 is 128, the same threshold default that MFB181ControlClass gives SetLogoPicture.
        /// </summary>
        [DispId(0x6003004b)] void LoadAnimation(string sGifFile, short iBrightnessThreshold = 0x80);
    }
    /// <summary>
    /// This joins the method interface and the event interface, so one reference reaches both the
    /// control's calls and its event accessors. MFB181ControlClass implements all three interfaces.
    /// </summary>
    public interface MFB181Control : _MFB181Control, __MFB181Control_Event { }

    /// <summary>
    /// Each id here equals the same member's id in FBSms___v2 (Inbox 0x68030008, SendMessage
    /// 0x60030010, SendHex 0x60030019), so this is a subset of that interface and must keep those
    /// ids.
    /// </summary>
    public interface _FBSms
    {
        [DispId(0x68030008)] FBSmsBox Inbox { get; }
        [DispId(0x68030001)] bool MustWait { get; set; }
        /// <summary>
        /// With the defaults, a message is sent as fbSmsClassNormal, value 0, and no delivery
        /// notification is requested.
        /// </summary>
        [DispId(0x60030010)] bool SendMessage(string sDest, string sMessage, fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, bool bAskDeliveryNotification = false);
        [DispId(0x60030011)] bool SendUnicode(string sDest, string sMessage, fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, bool bAskDeliveryNotification = false);
        [DispId(0x60030013)] void Refresh();
        /// <summary>
        /// Both the data and the header are hex text strings; the class and notification defaults
        /// match SendMessage.
        /// </summary>
        [DispId(0x60030019)] bool SendHex(string sDest, string sHexData, string sHexUDH, fbSmsClass iSmsClass = fbSmsClass.fbSmsClassNormal, bool bAskDeliveryNotification = false);
    }
    public interface FBSms : _FBSms { }

    /// <summary>A box of messages; items are numbered from 1.</summary>
    public interface FBSmsBox
    {
        short Count { get; }
        /// <summary>
        /// DispId 0 makes this the dispatch default member. Since items are numbered from 1, valid
        /// indices run from 1 through Count inclusive, so a box with Count 3 holds items 1, 2 and
        /// 3.
        /// </summary>
        [DispId(0)] FBSmsMessage this[short iIndex] { get; }
    }

    /// <summary>
    /// Its four property ids match FBSmsMessageClass below, and Delete's id, 0x6003000D, is in the
    /// method range.
    /// </summary>
    public interface _FBSmsMessage
    {
        [DispId(0x68030007)] DateTime DateTime { get; }
        [DispId(0x68030006)] string Text { get; }
        [DispId(0x68030005)] string Sender { get; }
        /// <summary>
        /// Encoding maps fbText to 0, fbUnicode to 1 and fbFlash to 2.
        /// </summary>
        [DispId(0x68030001)] fbSmsMessageEncoding Encoding { get; }
        [DispId(0x6003000D)] void Delete();
    }
    public interface FBSmsMessage : _FBSmsMessage { }

    /// <summary>
    /// These interfaces declare no members here, so objects returned as FBLogo, FBRingTone,
    /// FBPhonebookEntry, FBSpeedDial or FBPhoneProfile can only be held or passed on through them.
    /// </summary>
    public interface _FBLogo { }
    public interface FBLogo : _FBLogo { }
    public interface _FBRingTone { }
    public interface FBRingTone : _FBRingTone { }
    public interface _FBPhonebookEntry { }
    public interface FBPhonebookEntry : _FBPhonebookEntry { }
    /// <summary>
    /// The WAP link types pair an underscore interface with a plain one, as _MFB181Control pairs
    /// with MFB181Control. FBWapLinkClass and FBWapLinksClass each implement both interfaces of
    /// their pair.
    /// </summary>
    public interface _FBWapLink { }
    public interface FBWapLink : _FBWapLink { }
    public interface _FBWapLinks { }
    public interface FBWapLinks : _FBWapLinks { }
    public interface FBSpeedDial { }
    public interface FBPhoneProfile { }

    public partial class MFB181ControlClass
    {
        /// <summary>
        /// This part repeats each interface property as an extern member with no managed body and
        /// the same DispId as _MFB181Control. Changing an id here would point the call at a
        /// different member of the control.
        /// </summary>
        [DispId(0x68030029)] public virtual extern short SMSSettingSet { get; set; }
        [DispId(0x68030028)] public virtual extern fbSmsClass SMSClass { get; set; }
        [DispId(0x68030027)] public virtual extern string LAC { get; }
        [DispId(0x68030026)] public virtual extern string CellId { get; }
        [DispId(0x68030025)] public virtual extern string ProviderCode { get; }
        [DispId(0x68030024)] public virtual extern string ProviderCountry { get; }
        [DispId(0x68030023)] public virtual extern string ProviderSMSC { get; }
        [DispId(0x68030022)] public virtual extern string IMEI { get; }
        [DispId(0x68030021)] public virtual extern string PhoneSoftwareRev { get; }
        [DispId(0x68030020)] public virtual extern DateTime PhoneSoftwareDate { get; }
        [DispId(0x6803001f)] public virtual extern string PhoneHardwareRev { get; }
        [DispId(0x6803001e)] public virtual extern string PhoneModelCode { get; }
        [DispId(0x6803001d)] public virtual extern string PhoneModelName { get; }
        [DispId(0x6803001c)] public virtual extern string PhoneCapabilities { get; }
        [DispId(0x6803001a)] public virtual extern bool Connected { get; }
        [DispId(0x68030018)] public virtual extern short LastError { get; }
        [DispId(0x68030017)] public virtual extern bool IsAlive { get; }
        [DispId(0x68030016)] public virtual extern object ProviderName { get; }
        [DispId(0x68030011)] public virtual extern FBSms SMS { get; }
        [DispId(0x6803000f)] public virtual extern FBLogo Logo { get; }
        [DispId(0x6803000e)] public virtual extern FBRingTone RingTone { get; }
        [DispId(0x6803000d)] public virtual extern DateTime DateTime { get; set; }
        [DispId(0x6803000c)] public virtual extern DateTime AlarmTime { get; set; }
        [DispId(0x6803000b)] public virtual extern bool AlarmEnabled { get; }
        [DispId(0x6803000a)] public virtual extern bool CallInProgress { get; }
        [DispId(0x68030009)] public virtual extern bool KeyboardLocked { get; }
        [DispId(0x68030008)] public virtual extern float RfLevel { get; }
        [DispId(0x68030007)] public virtual extern float BatteryLevel { get; }
        [DispId(0x68030006)] public virtual extern bool ACDCPower { get; }
        [DispId(0x68030005)] public virtual extern bool IncomingCallInProgress { get; }
        [DispId(0x68030004)] public virtual extern string CurrentCallNr { get; }
        [DispId(0x68030003)] public virtual extern string CurrentCallName { get; }
        [DispId(0x68030002)] public virtual extern bool IsLicensed { get; }
        [DispId(0x68030001)] public virtual extern bool AnimateLogo { get; set; }
        [DispId(0x68030000)] public virtual extern FBWapLinks WapLinks { get; }
        /// <summary>
        /// Because it is implemented explicitly, the RaiseError property is visible only through an
        /// _MFB181Control reference.
        /// </summary>
        [DispId(0x68030019)] extern bool _MFB181Control.RaiseError { get; }
        [DispId(0x6803001b)] public virtual extern string get_NetmonitorScreen(short nMode);
        /// <summary>
        /// These extern accessors implement the add_ and remove_ pairs of __MFB181Control_Event for
        /// all five events.
        /// </summary>
        public virtual extern void add_SMSSendAck(__MFB181Control_SMSSendAckEventHandler New);
        public virtual extern void remove_SMSSendAck(__MFB181Control_SMSSendAckEventHandler Old);
        public virtual extern void add_LogoAnimation(__MFB181Control_LogoAnimationEventHandler New);
        public virtual extern void remove_LogoAnimation(__MFB181Control_LogoAnimationEventHandler Old);
        public virtual extern void add_IncomingLogo(__MFB181Control_IncomingLogoEventHandler New);
        public virtual extern void remove_IncomingLogo(__MFB181Control_IncomingLogoEventHandler Old);
        public virtual extern void add_IncomingSMS(__MFB181Control_IncomingSMSEventHandler New);
        public virtual extern void remove_IncomingSMS(__MFB181Control_IncomingSMSEventHandler Old);
        public virtual extern void add_IncomingCall(__MFB181Control_IncomingCallEventHandler New);
        public virtual extern void remove_IncomingCall(__MFB181Control_IncomingCallEventHandler Old);
    }

    public partial class FBSmsMessageClass
    {
        /// <summary>
        /// These use the same ids as _FBSmsMessage, so reading a message through the class or
        /// through the interface reaches the same property.
        /// </summary>
        [DispId(0x68030007)] public virtual extern DateTime DateTime { get; }
        [DispId(0x68030006)] public virtual extern string Text { get; }
        [DispId(0x68030005)] public virtual extern string Sender { get; }
        [DispId(0x68030001)] public virtual extern fbSmsMessageEncoding Encoding { get; }
    }

    internal sealed partial class __MFB181Control_EventProvider
    {
        /// <summary>Ends every registration with the control when the provider is collected undisposed.</summary>
        ~__MFB181Control_EventProvider()
        {
            // An exception that escapes a finalizer ends the process, so any failure while
            // releasing the sinks is caught and dropped.
            try
            {
                ReleaseAllSinks();
            }
            catch (Exception)
            {
            }
        }
    }
}
