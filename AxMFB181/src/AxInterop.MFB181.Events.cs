/*
 * Receives the COM control's outgoing event calls and turns each one into a call on the matching
 * Raise method of the AxMFB181Control that owns the sink. The arguments are packed into one of the
 * small argument classes declared below, and each of those classes has a handler delegate of its
 * own. IncomingLogo carries no data, so it passes EventArgs.Empty instead.
 */
using System;
namespace AxMFB181
{
	/// <summary>
	/// The sink of the control's events (its __MFB181Control interface): raises each one on the wrapper.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class AxMFB181ControlEventMulticaster : MFB181.__MFB181Control
	{
		/// <summary>
		/// This is the owner passed to the constructor and never reassigned. Every event is raised
		/// on it, with the owner itself given as the sender.
		/// </summary>
		private AxMFB181Control parent;

		public AxMFB181ControlEventMulticaster(AxMFB181Control parent)
		{
			this.parent = parent;
		}

		public virtual void SMSSendAck(bool bAck, int iReference)
		{
			parent.RaiseOnSMSSendAck(parent, new __MFB181Control_SMSSendAckEvent(bAck, iReference));
		}

		public virtual void LogoAnimation(short iFrame, short iFrames)
		{
			parent.RaiseOnLogoAnimation(parent, new __MFB181Control_LogoAnimationEvent(iFrame, iFrames));
		}

		public virtual void IncomingLogo()
		{
			parent.RaiseOnIncomingLogo(parent, EventArgs.Empty);
		}

		public virtual void IncomingSMS(int iLocation)
		{
			parent.RaiseOnIncomingSMS(parent, new __MFB181Control_IncomingSMSEvent(iLocation));
		}

		public virtual void IncomingCall(string sNumber)
		{
			parent.RaiseOnIncomingCall(parent, new __MFB181Control_IncomingCallEvent(sNumber));
		}
	}

	/// <summary>
	/// Each delegate pairs with the class that follows it. That class copies the sink method's
	/// arguments into public fields of the same names and order, so a handler reads, for example,
	/// e.bAck and e.iReference.
	/// </summary>
	public delegate void __MFB181Control_SMSSendAckEventHandler(object sender, __MFB181Control_SMSSendAckEvent e);
	public class __MFB181Control_SMSSendAckEvent
	{
		public bool bAck;
		public int iReference;
		public __MFB181Control_SMSSendAckEvent(bool bAck, int iReference)
		{
			this.bAck = bAck;
			this.iReference = iReference;
		}
	}

	public delegate void __MFB181Control_LogoAnimationEventHandler(object sender, __MFB181Control_LogoAnimationEvent e);
	public class __MFB181Control_LogoAnimationEvent
	{
		public short iFrame;
		public short iFrames;
		public __MFB181Control_LogoAnimationEvent(short iFrame, short iFrames)
		{
			this.iFrame = iFrame;
			this.iFrames = iFrames;
		}
	}

	public delegate void __MFB181Control_IncomingSMSEventHandler(object sender, __MFB181Control_IncomingSMSEvent e);
	public class __MFB181Control_IncomingSMSEvent
	{
		public int iLocation;
		public __MFB181Control_IncomingSMSEvent(int iLocation)
		{
			this.iLocation = iLocation;
		}
	}

	public delegate void __MFB181Control_IncomingCallEventHandler(object sender, __MFB181Control_IncomingCallEvent e);
	public class __MFB181Control_IncomingCallEvent
	{
		public string sNumber;
		public __MFB181Control_IncomingCallEvent(string sNumber)
		{
			this.sNumber = sNumber;
		}
	}
}
