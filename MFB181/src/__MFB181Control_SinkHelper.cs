/*
 * Receives events through the control's COM event interface and forwards each one to a matching
 * delegate field. Each of the five callbacks checks its delegate for null first, so an event with
 * no subscriber is dropped rather than throwing. The internal constructor sets every delegate to
 * null and the cookie to 0. The public fields let other code attach handlers afterward.
 */
namespace MFB181
{
/// <summary>
/// ClassInterfaceType.None stops a class interface from being generated, so COM sees this object
/// only through __MFB181Control.
/// </summary>
[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class __MFB181Control_SinkHelper : __MFB181Control
    {
        public __MFB181Control_SMSSendAckEventHandler m_SMSSendAckDelegate;
        public __MFB181Control_LogoAnimationEventHandler m_LogoAnimationDelegate;
        public __MFB181Control_IncomingLogoEventHandler m_IncomingLogoDelegate;
        public __MFB181Control_IncomingSMSEventHandler m_IncomingSMSDelegate;
        public __MFB181Control_IncomingCallEventHandler m_IncomingCallDelegate;
        public int m_dwCookie;

        public void SMSSendAck(bool bAck, int iReference)
        {
            if (m_SMSSendAckDelegate != null)
                m_SMSSendAckDelegate(bAck,iReference);
        }

        public void LogoAnimation(short iFrame, short iFrames)
        {
            if (m_LogoAnimationDelegate != null)
                m_LogoAnimationDelegate(iFrame,iFrames);
        }

        public void IncomingLogo()
        {
            if (m_IncomingLogoDelegate != null)
                m_IncomingLogoDelegate();
        }

        public void IncomingSMS(int iLocation)
        {
            if (m_IncomingSMSDelegate != null)
                m_IncomingSMSDelegate(iLocation);
        }

        public void IncomingCall(string sNumber)
        {
            if (m_IncomingCallDelegate != null)
                m_IncomingCallDelegate(sNumber);
        }

        /*
         * Default constructor
         */ 
        internal __MFB181Control_SinkHelper()
        {
            m_dwCookie = 0;
            m_SMSSendAckDelegate = null;
            m_LogoAnimationDelegate = null;
            m_IncomingLogoDelegate = null;
            m_IncomingSMSDelegate = null;
            m_IncomingCallDelegate = null;
        }
    }
}
