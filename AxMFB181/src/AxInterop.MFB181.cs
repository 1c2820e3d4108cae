/*
 * Wraps a phone-control object from this same assembly in a WinForms AxHost so forms can host it
 * without COM. The constructor finds the object's type by its CLSID, creates it, and puts a
 * reflection-driven proxy in front of it that answers to the control's dispatch interface. It then
 * registers an event multicaster with the object. Every property and method below guards against a
 * missing object and forwards through that proxy, where the call is matched by member name on the
 * real object. Incoming events come back through the Raise methods to this control's public
 * events. The window-related AxHost members are overridden as no-ops, since the object has no
 * native window.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
namespace AxMFB181
{
	/// <summary>
	/// The CLSID here, the string passed to the base constructor and the GUID used in the type
	/// lookup are three copies of one value and must stay identical. DefaultEvent makes
	/// IncomingCall the event a designer wires up by default.
	/// </summary>
	[System.Windows.Forms.AxHost.ClsidAttribute("{5bc20b37-f379-46b2-98d8-f9aff6c0f52e}"),
	 System.ComponentModel.DesignTimeVisible(true),
	 System.ComponentModel.DefaultEvent("IncomingCall")]
	public class AxMFB181Control: System.Windows.Forms.AxHost
	{
		/// <summary>
		/// The base constructor receives the CLSID string. The body then locates and creates the
		/// object, wraps it, builds the multicaster and hands it to the object, in that order.
		/// Advise needs the multicaster, so it has to exist first. If no non-import type in the
		/// assembly carries the GUID, Array.Find yields null and Activator.CreateInstance throws,
		/// so construction fails rather than leaving ocx unset. The IsImport test skips ComImport
		/// declarations that share the same GUID.
		/// </summary>
		public AxMFB181Control():base("5bc20b37-f379-46b2-98d8-f9aff6c0f52e")
		{
			// There is no COM here: the control object is the class of this assembly that carries the control's
			// CLSID (stubs/MFB181), bound late like a COM object; its Advise takes the event sink (Mono's ConnectionPointCookie
			// throws, from its finalizer too).
			object o = Activator.CreateInstance(Array.Find(typeof(AxMFB181Control).Assembly.GetTypes(), t => !t.IsImport && t.GUID == new Guid("5bc20b37-f379-46b2-98d8-f9aff6c0f52e")));
			// Casting the transparent proxy to the interface means every call on ocx, including
			// property reads and writes, becomes a message handled by LateBound.Invoke.
			ocx = (MFB181._MFB181Control) new LateBound(o).GetTransparentProxy();
			eventMulticaster = new AxMFB181ControlEventMulticaster(this);
			// This is resolved by name at run time, so the object's type must expose a public
			// Advise taking one argument that accepts the multicaster. Otherwise InvokeMember
			// throws and the constructor fails. The registration made here does not depend on the
			// eventMulticaster field, so later reassignment of that field leaves it in place.
			o.GetType().InvokeMember("Advise", System.Reflection.BindingFlags.InvokeMethod, null, o, new object[] { eventMulticaster });
		}

		/// <summary>
		/// Mono's AxHost throws from these; the control has no window of its own here.
		/// </summary>
		public new System.Windows.Forms.ContainerControl ContainingControl { get; set; }
		/// <summary>
		/// Left empty so that showing the control never reaches base window code.
		/// </summary>
		protected override void SetVisibleCore(bool value) { }
		/// <summary>
		/// No native handle is created, so code here must not assume a window exists.
		/// </summary>
		protected override void CreateHandle() { }
		/// <summary>
		/// Returning false means this control never consumes mnemonic keys, and they go on to other
		/// controls.
		/// </summary>
		protected override bool ProcessMnemonic(char charCode) { return false; }

		/// <summary>
		/// A remoting proxy that turns calls on the control's interface into reflection calls on
		/// the located object. Matching is by member name only, so the object's public member names
		/// and parameter lists must line up with the interface's.
		/// </summary>
		private sealed class LateBound : System.Runtime.Remoting.Proxies.RealProxy
		{
			private readonly object o;
			/// <summary>
			/// Passing the interface type to RealProxy is what lets GetTransparentProxy return
			/// something castable to that interface.
			/// </summary>
			public LateBound(object o) : base(typeof(MFB181._MFB181Control)) { this.o = o; }
			public override System.Runtime.Remoting.Messaging.IMessage Invoke(System.Runtime.Remoting.Messaging.IMessage msg)
			{
				System.Runtime.Remoting.Messaging.IMethodCallMessage c = (System.Runtime.Remoting.Messaging.IMethodCallMessage) msg;
				// A property read arrives with its accessor name, for example get_LAC, and a write
				// arrives as set_ plus the name, so plain methods and property accessors on the
				// object are found the same way. The ReturnMessage carries the return value with
				// no out arguments. A void target yields null, which the proxy ignores. Exceptions
				// thrown inside the object come out of InvokeMember wrapped in
				// TargetInvocationException and are not caught here.
				return new System.Runtime.Remoting.Messaging.ReturnMessage(o.GetType().InvokeMember(c.MethodName, System.Reflection.BindingFlags.InvokeMethod, null, o, c.Args), null, 0, c.LogicalCallContext, c);
			}
		}

		/// <summary>
		/// The proxied control interface. The constructor sets it, and AttachInterfaces may replace
		/// it. Every public member checks it for null before use.
		/// </summary>
		private MFB181._MFB181Control ocx = null;

		/// <summary>
		/// The constructor creates this and passes it to Advise. CreateSink replaces the field with
		/// a fresh instance.
		/// </summary>
		private AxMFB181ControlEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Only set when CreateSink gets a connection point. It stays null otherwise, which
		/// DetachSink tolerates through its catch.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

		#region Attach interfaces

		/// <summary>
		/// When AxHost calls this, a new multicaster replaces the field before the cookie is
		/// attempted. Any failure is swallowed, so the field can hold an instance that was never
		/// connected while the one from the constructor stays registered through Advise.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				eventMulticaster = new AxMFB181ControlEventMulticaster(this);
				cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, eventMulticaster, typeof(MFB181.__MFB181Control));
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// A null cookie, left when CreateSink failed, throws here and the catch absorbs it.
		/// Detaching therefore never fails visibly.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}
		}
		/// <summary>
		/// Refreshes ocx from AxHost's own object. If GetOcx or the cast throws, the catch keeps
		/// the proxy set by the constructor, so ocx is not cleared by a failure here.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				ocx = (MFB181._MFB181Control) this.GetOcx();
			}
			catch (System.Exception)
			{
			}
		}

		#endregion

		/// <summary>
		/// This shows the pattern every wrapper member in the class follows. Throw
		/// InvalidActiveXStateException naming the member and whether it was a get, set or method
		/// call when ocx is null, otherwise forward through the proxy. The DispId is metadata only,
		/// because forwarding goes by name and never by this number.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027113)]
		public virtual short SMSSettingSet
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SMSSettingSet", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (short) ocx.SMSSettingSet;
			}
			// The setter forwards unchanged. Any range check on the short is up to the object
			// behind the proxy.
			set
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SMSSettingSet", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SMSSettingSet = value;
			}
		}

		/// <summary>
		/// Same guard-and-forward shape, typed as the fbSmsClass enum in both directions.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027112)]
		public virtual MFB181.fbSmsClass SMSClass
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SMSClass", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (MFB181.fbSmsClass) ocx.SMSClass;
			}
			set
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SMSClass", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.SMSClass = value;
			}
		}

		/// <summary>
		/// This and the other getter-only members that follow have no setter, so assigning them
		/// does not compile.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027111)]
		public virtual string LAC
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LAC", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.LAC;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027110)]
		public virtual string CellId
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellId", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.CellId;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027109)]
		public virtual string ProviderCode
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ProviderCode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.ProviderCode;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027108)]
		public virtual string ProviderCountry
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ProviderCountry", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.ProviderCountry;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027107)]
		public virtual string ProviderSMSC
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ProviderSMSC", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.ProviderSMSC;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027106)]
		public virtual string IMEI
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IMEI", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.IMEI;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027105)]
		public virtual string PhoneSoftwareRev
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneSoftwareRev", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.PhoneSoftwareRev;
			}
		}

		/// <summary>
		/// The cast to System.DateTime is fully qualified throughout the class. Inside it, the bare
		/// name DateTime refers to the DateTime property declared further down.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027104)]
		public virtual System.DateTime PhoneSoftwareDate
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneSoftwareDate", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (System.DateTime) ocx.PhoneSoftwareDate;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027103)]
		public virtual string PhoneHardwareRev
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneHardwareRev", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.PhoneHardwareRev;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027102)]
		public virtual string PhoneModelCode
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneModelCode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.PhoneModelCode;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027101)]
		public virtual string PhoneModelName
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneModelName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.PhoneModelName;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027100)]
		public virtual string PhoneCapabilities
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PhoneCapabilities", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.PhoneCapabilities;
			}
		}

		/// <summary>
		/// Read-only. This only reports the object's state. Changing it goes through Connect and
		/// Disconnect.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027098)]
		public virtual bool Connected
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Connected", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.Connected;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027096)]
		public virtual short LastError
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LastError", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (short) ocx.LastError;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027095)]
		public virtual bool IsAlive
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsAlive", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.IsAlive;
			}
		}

		/// <summary>
		/// Unlike the other getters, this returns the forwarded value as object with no cast, so
		/// callers must check its runtime type themselves.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027094)]
		public virtual object ProviderName
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ProviderName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.ProviderName;
			}
		}

		/// <summary>
		/// Browsable(false) keeps this sub-object out of the property grid. Each read goes through
		/// the proxy again and returns whatever FBSms instance the object hands back.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.ComponentModel.Browsable(false),
		 System.Runtime.InteropServices.DispId(1745027089)]
		public virtual MFB181.FBSms SMS
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SMS", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (MFB181.FBSms) ocx.SMS;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.ComponentModel.Browsable(false),
		 System.Runtime.InteropServices.DispId(1745027087)]
		public virtual MFB181.FBLogo Logo
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Logo", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (MFB181.FBLogo) ocx.Logo;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.ComponentModel.Browsable(false),
		 System.Runtime.InteropServices.DispId(1745027086)]
		public virtual MFB181.FBRingTone RingTone
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RingTone", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (MFB181.FBRingTone) ocx.RingTone;
			}
		}

		/// <summary>
		/// A read-write property whose name shadows the System.DateTime type inside this class.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027085)]
		public virtual System.DateTime DateTime
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (System.DateTime) ocx.DateTime;
			}
			set
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DateTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.DateTime = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027084)]
		public virtual System.DateTime AlarmTime
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AlarmTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (System.DateTime) ocx.AlarmTime;
			}
			set
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AlarmTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AlarmTime = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027083)]
		public virtual bool AlarmEnabled
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AlarmEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.AlarmEnabled;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027082)]
		public virtual bool CallInProgress
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CallInProgress", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.CallInProgress;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027081)]
		public virtual bool KeyboardLocked
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("KeyboardLocked", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.KeyboardLocked;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027080)]
		public virtual float RfLevel
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RfLevel", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (float) ocx.RfLevel;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027079)]
		public virtual float BatteryLevel
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BatteryLevel", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (float) ocx.BatteryLevel;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027078)]
		public virtual bool ACDCPower
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ACDCPower", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.ACDCPower;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027077)]
		public virtual bool IncomingCallInProgress
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IncomingCallInProgress", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.IncomingCallInProgress;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027076)]
		public virtual string CurrentCallNr
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentCallNr", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.CurrentCallNr;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027075)]
		public virtual string CurrentCallName
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentCallName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (string) ocx.CurrentCallName;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027074)]
		public virtual bool IsLicensed
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsLicensed", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.IsLicensed;
			}
		}

		/// <summary>
		/// Both accessors forward to the object. Turning animation on or off has no local effect in
		/// this wrapper.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.Runtime.InteropServices.DispId(1745027073)]
		public virtual bool AnimateLogo
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AnimateLogo", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (bool) ocx.AnimateLogo;
			}
			set
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AnimateLogo", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.AnimateLogo = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
		 System.ComponentModel.Browsable(false),
		 System.Runtime.InteropServices.DispId(1745027072)]
		public virtual MFB181.FBWapLinks WapLinks
		{
			get
			{
				if (ocx == null)
				{
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("WapLinks", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return (MFB181.FBWapLinks) ocx.WapLinks;
			}
		}
		/// <summary>
		/// Each event pairs with an internal Raise method that checks for subscribers and invokes
		/// them synchronously with the given sender and arguments. With no subscribers it does
		/// nothing.
		/// </summary>
		public event  __MFB181Control_SMSSendAckEventHandler SMSSendAck;
		internal void RaiseOnSMSSendAck(object sender, __MFB181Control_SMSSendAckEvent e)
		{
			if (SMSSendAck != null)
			{
				SMSSendAck(sender, e);
			}
		}

		public event  __MFB181Control_LogoAnimationEventHandler LogoAnimation;
		internal void RaiseOnLogoAnimation(object sender, __MFB181Control_LogoAnimationEvent e)
		{
			if (LogoAnimation != null)
			{
				LogoAnimation(sender, e);
			}
		}

		/// <summary>
		/// Uses the plain EventHandler because this event carries no payload beyond EventArgs.
		/// </summary>
		public event  System.EventHandler IncomingLogo;
		internal void RaiseOnIncomingLogo(object sender, System.EventArgs e)
		{
			if (IncomingLogo != null)
			{
				IncomingLogo(sender, e);
			}
		}

		public event  __MFB181Control_IncomingSMSEventHandler IncomingSMS;
		internal void RaiseOnIncomingSMS(object sender, __MFB181Control_IncomingSMSEvent e)
		{
			if (IncomingSMS != null)
			{
				IncomingSMS(sender, e);
			}
		}

		/// <summary>
		/// Designers treat this as the control's default event, through the DefaultEvent attribute
		/// on the class.
		/// </summary>
		public event  __MFB181Control_IncomingCallEventHandler IncomingCall;
		internal void RaiseOnIncomingCall(object sender, __MFB181Control_IncomingCallEvent e)
		{
			if (IncomingCall != null)
			{
				IncomingCall(sender, e);
			}
		}

		/// <summary>
		/// The [Optional] threshold lets C# callers omit it, in which case 0 is forwarded. The file
		/// path is passed through unchecked.
		/// </summary>
		public virtual void LoadAnimation(string sGifFile, [Optional] short iBrightnessThreshold)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadAnimation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.LoadAnimation(sGifFile, iBrightnessThreshold);
		}

		/// <summary>
		/// The picture is passed by ref into the interface call. The optional short defaults to 0
		/// when omitted.
		/// </summary>
		public virtual void SetLogoPicture(ref stdole.StdPicture picture, [Optional] short iBrightnessThreshold, [Optional] System.Object lScreenColor)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLogoPicture", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetLogoPicture(ref picture, iBrightnessThreshold, lScreenColor);
		}

		public virtual void Beep()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Beep", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Beep();
		}

		/// <summary>
		/// Returns the object's result as a bool. Whether licensing succeeded is judged entirely by
		/// the object; this wrapper stores nothing.
		/// </summary>
		public virtual bool SetLicense(string sName, string sLicenseKey)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLicense", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.SetLicense(sName, sLicenseKey);
		}

		/// <summary>
		/// The get_ prefixed methods here are ordinary methods on the interface taking a location
		/// or memory type. The proxy passes the same name to InvokeMember, so the object must
		/// expose a member with exactly that name.
		/// </summary>
		public virtual MFB181.FBPhoneProfile get_PhoneProfile(short iLocation)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_PhoneProfile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.get_PhoneProfile(iLocation);
		}

		/// <summary>
		/// An omitted memory type forwards the enum's zero value.
		/// </summary>
		public virtual int get_PhoneBookUsed([Optional] MFB181.fbMemoryType iMemoryType)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_PhoneBookUsed", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.get_PhoneBookUsed(iMemoryType);
		}

		public virtual int get_PhoneBookSize([Optional] MFB181.fbMemoryType iMemoryType)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_PhoneBookSize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.get_PhoneBookSize(iMemoryType);
		}

		/// <summary>
		/// Combines a location with an optional memory type. Both go to the object as they are,
		/// with no range check here.
		/// </summary>
		public virtual MFB181.FBPhonebookEntry get_PhoneBook(short iLocation, [Optional] MFB181.fbMemoryType iMemoryType)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_PhoneBook", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.get_PhoneBook(iLocation, iMemoryType);
		}

		public virtual MFB181.FBSpeedDial get_SpeedDial(short iLocation)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_SpeedDial", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.get_SpeedDial(iLocation);
		}

		public virtual void SetStartupText(string sText)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetStartupText", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SetStartupText(sText);
		}

		public virtual void About()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("About", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.About();
		}

		/// <summary>
		/// Returns whatever the object yields, as object, unlike the other methods, which are void
		/// or cast.
		/// </summary>
		public virtual System.Object DisableNetMonitor()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DisableNetMonitor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DisableNetMonitor();
		}

		public virtual void EnableNetMonitorFieldTest()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableNetMonitorFieldTest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableNetMonitorFieldTest();
		}

		public virtual void EnableNetMonitorEngineering()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableNetMonitorEngineering", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.EnableNetMonitorEngineering();
		}

		public virtual string GetSMSMessage(short nMessage, [Optional] MFB181.fbSMSMessageType nMessageType)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetSMSMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (string) ocx.GetSMSMessage(nMessage, nMessageType);
		}

		/// <summary>
		/// A wrapper method that reads the interface's RaiseError property. Through the proxy this
		/// becomes a call named get_RaiseError, the same name as this method.
		/// </summary>
		public virtual bool get_RaiseError()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_RaiseError", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.RaiseError;
		}

		public virtual void Disconnect()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Disconnect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Disconnect();
		}

		/// <summary>
		/// Both parameters are optional. Omitted, sComport arrives as null and connectionType as
		/// its zero value, and any defaulting happens in the object. The result is the object's own
		/// success flag.
		/// </summary>
		public virtual bool Connect([Optional] string sComport, [Optional] MFB181.fbConnectionType connectionType)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Connect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.Connect(sComport, connectionType);
		}

		public virtual void SendKeys(string sKeystrokes)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SendKeys", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SendKeys(sKeystrokes);
		}

		public virtual void SendDtmf(string sNumber)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SendDtmf", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.SendDtmf(sNumber);
		}

		/// <summary>
		/// An omitted flag forwards false.
		/// </summary>
		public virtual void Reset([Optional] bool hardReset)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Reset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Reset(hardReset);
		}

		public virtual void Answer()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Answer", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.Answer();
		}

		public virtual void HangUp()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HangUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.HangUp();
		}

		/// <summary>
		/// Forwards the number unvalidated.
		/// </summary>
		public virtual void VoiceCall(string sNumber)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VoiceCall", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.VoiceCall(sNumber);
		}

		/// <summary>
		/// The mode value is handed on as it is, and the returned screen is cast to string.
		/// </summary>
		public virtual string get_NetmonitorScreen(short nMode)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_NetmonitorScreen", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (string) ocx.get_NetmonitorScreen(nMode);
		}

		public virtual bool SendVCard(string sVCard, string sDest)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SendVCard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.SendVCard(sVCard, sDest);
		}

		public virtual bool SendProfile(string sName, string sDest)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SendProfile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.SendProfile(sName, sDest);
		}

		/// <summary>
		/// Returns the object's bool result for the send. Delivery acknowledgement, if any, comes
		/// later through the SMSSendAck event.
		/// </summary>
		public virtual bool SendSMSMessage(string sDest, string sMessage)
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SendSMSMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return (bool) ocx.SendSMSMessage(sDest, sMessage);
		}
	}
}
