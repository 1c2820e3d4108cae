// Stand-in for the Nokia FBUS/IrDA phone control object (the ActiveX control with CLSID 5BC20B37-F379-46B2-98D8-F9AFF6C0F52E
// that the MFB181 interop types describe) and for the phone behind it: a phone in memory, with the members SMS Express calls.
// Its licence check always refuses. Compiled into AxInterop.MFB181, where AxMFB181Control makes it in place of the COM object.
using System;
using System.Collections;
using System.Runtime.InteropServices;
using MFB181;

namespace MFB181Stub
{
    [Guid("5BC20B37-F379-46B2-98D8-F9AFF6C0F52E")]
    public class PhoneControl
    {
        internal __MFB181Control m_Sink;
        private bool m_Connected;
        private readonly PhoneSms m_Sms;

        public PhoneControl() { m_Sms = new PhoneSms(this); }
        /// <summary>Connects the control's event sink (COM's connection point).</summary>
        public void Advise(__MFB181Control sink) { m_Sink = sink; }
        public bool SetLicense(string sName, string sLicenseKey) { return false; }
        public bool IsLicensed { get { return false; } }
        public bool Connect(string sComport, fbConnectionType connectionType) { return m_Connected = true; }
        public void Disconnect() { m_Connected = false; }
        public bool Connected { get { return m_Connected; } }
        public FBSms SMS { get { return m_Sms; } }
    }

    /// <summary>The phone's SMS: its message memory, what it has sent, and the inbox as last read by Refresh.</summary>
    public class PhoneSms : FBSms
    {
        private readonly PhoneControl m_Phone;
        private readonly ArrayList m_Memory = new ArrayList(), m_Sent = new ArrayList();
        private ArrayList m_Inbox = new ArrayList();

        internal PhoneSms(PhoneControl phone) { m_Phone = phone; }
        public bool MustWait { get; set; }
        public FBSmsBox Inbox { get { return new SmsBox(m_Inbox); } }
        public void Refresh() { m_Inbox = new ArrayList(m_Memory); }
        public bool SendMessage(string sDest, string sMessage, fbSmsClass iSmsClass, bool bAskDeliveryNotification) { return Send(sDest, sMessage); }
        public bool SendUnicode(string sDest, string sMessage, fbSmsClass iSmsClass, bool bAskDeliveryNotification) { return Send(sDest, sMessage); }
        public bool SendHex(string sDest, string sHexData, string sHexUDH, fbSmsClass iSmsClass, bool bAskDeliveryNotification) { return Send(sDest, sHexUDH + sHexData); }

        private bool Send(string sDest, string sText)
        {
            bool bAck = m_Phone.Connected;
            if (bAck) m_Sent.Add(new string[] { sDest, sText });
            m_Phone.m_Sink?.SMSSendAck(bAck, m_Sent.Count);
            return bAck;
        }

        /// <summary>A message reaches the phone: it is stored, and a connected control reports it.</summary>
        public void Deliver(string sSender, string sText)
        {
            m_Memory.Add(new SmsMessage(m_Memory, sSender, sText));
            if (m_Phone.Connected) m_Phone.m_Sink?.IncomingSMS(m_Memory.Count);
        }
    }

    public class SmsBox : FBSmsBox
    {
        private readonly ArrayList m_List;
        internal SmsBox(ArrayList list) { m_List = list; }
        public short Count { get { return (short)m_List.Count; } }
        public FBSmsMessage this[short iIndex] { get { return (FBSmsMessage)m_List[iIndex - 1]; } }
    }

    public class SmsMessage : FBSmsMessage
    {
        private readonly ArrayList m_Memory;
        internal SmsMessage(ArrayList memory, string sSender, string sText)
        {
            m_Memory = memory;
            Sender = sSender;
            Text = sText;
            DateTime = DateTime.Now;
            foreach (char c in sText) if (c > '\xFF') Encoding = fbSmsMessageEncoding.fbUnicode;
        }
        public DateTime DateTime { get; private set; }
        public string Text { get; private set; }
        public string Sender { get; private set; }
        public fbSmsMessageEncoding Encoding { get; private set; }
        /// <summary>Deletes the message from the phone; a box already read keeps it until the next Refresh.</summary>
        public void Delete() { m_Memory.Remove(this); }
    }
}
