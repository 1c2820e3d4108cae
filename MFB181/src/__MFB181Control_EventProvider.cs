////////////////////////////////////////////////////////////
// __MFB181Control_EventProvider Source file


namespace MFB181
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;
    using System.Collections;

//------------------------------------------------------------------------------
// __MFB181Control_EventProvider
//------------------------------------------------------------------------------

    internal sealed partial class __MFB181Control_EventProvider : __MFB181Control_Event , IDisposable
    {
        /// <summary>
        /// The container passed to the constructor. Init asks it for the event connection point
        /// when the first handler is added.
        /// </summary>
        UCOMIConnectionPointContainer m_ConnectionPointContainer ;
        /// <summary>
        /// Holds one sink helper per subscribed handler; each sink keeps its own advise cookie and
        /// has exactly one of its delegate fields set. Init creates the list, and it is set back to
        /// null whenever the connection point is released.
        /// </summary>
        ArrayList m_aEventSinkHelpers ;

        /// <summary>
        /// Obtained lazily; null means there are no active subscriptions, which is what every add
        /// method checks to decide whether Init must run first.
        /// </summary>
        UCOMIConnectionPoint m_ConnectionPoint ;

        /// <summary>
        /// Looks up the connection point for the event interface identified by the GUID below and
        /// starts a fresh empty sink list. It is only reached from the add methods, under the lock,
        /// when no connection point is held.
        /// </summary>
        private void Init( )
        {
            UCOMIConnectionPoint pCP = null ;
            Guid g = new Guid( 0x1fd9c15d, 0x6553, 0x4171, 0x94, 0xfd, 0xd0, 0x5c, 0x61, 0xe8, 0xa3, 0xdd ) ;
            // The connection point comes back through the out parameter and is stored in the
            // field, so later add and remove calls all reuse the same one.
            m_ConnectionPointContainer.FindConnectionPoint( ref g, out pCP ) ;
            m_ConnectionPoint = pCP ;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Every subscription gets its own sink, advised separately on the shared connection point,
        /// so two handlers mean two Advise calls and two cookies. The other add methods follow the
        /// same steps and differ only in which delegate field they set.
        /// </summary>
        public void add_SMSSendAck(  __MFB181Control_SMSSendAckEventHandler New )
        {
            // Locking on this serialises all add, remove and release calls, because they share the
            // connection point and the sink list.
            Monitor.Enter( this ) ;
            try
            {
                if (null == m_ConnectionPoint)
                    Init();
                __MFB181Control_SinkHelper pSink = new __MFB181Control_SinkHelper();
                int cookie = 0;
                // Advise hands back the cookie that identifies this sink to Unadvise; storing it
                // on the sink lets a later removal disconnect exactly this one.
                m_ConnectionPoint.Advise(pSink, out cookie);
                pSink.m_dwCookie = cookie;
                pSink.m_SMSSendAckDelegate = New;
                // The sink is listed only after Advise has returned; if Advise throws, nothing is
                // added and the finally block still releases the lock.
                m_aEventSinkHelpers.Add(pSink);
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Finds the first sink whose SMSSendAck delegate equals the given handler, drops it from
        /// the list and unadvises its cookie. Sinks created for other events are skipped because
        /// this field is null on them. If no sink matches, nothing changes.
        /// </summary>
        public void remove_SMSSendAck(  __MFB181Control_SMSSendAckEventHandler Old )
        {
            Monitor.Enter( this ) ;
            try
            {
                // The list is null before the first subscription and after the last removal, so a
                // count of zero skips the loop entirely.
                int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                    // Delegate equality compares target and method, so a separately created
                    // delegate for the same method on the same object still matches the stored
                    // one.
                    if (pSink.m_SMSSendAckDelegate != null && (pSink.m_SMSSendAckDelegate.Equals(Old)) )
                    {
                        // The loop breaks right after RemoveAt, so the shifted indices of later
                        // entries never affect the iteration.
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);

                        // Here count was read before RemoveAt, so 1 means the list has just become
                        // empty. In that case the connection point is released and both fields are
                        // reset, which lets the next add call run Init again. Example: with one
                        // handler subscribed, count is 1 and the point is released; with three,
                        // count is 3 and only the matching sink goes.
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same steps as add_SMSSendAck, but the handler is stored in the LogoAnimation delegate
        /// field.
        /// </summary>
        public void add_LogoAnimation(  __MFB181Control_LogoAnimationEventHandler New )
        {
            Monitor.Enter( this ) ;
            try
            {
                if (null == m_ConnectionPoint)
                    Init();
                __MFB181Control_SinkHelper pSink = new __MFB181Control_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(pSink, out cookie);
                pSink.m_dwCookie = cookie;
                pSink.m_LogoAnimationDelegate = New;
                m_aEventSinkHelpers.Add(pSink);
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same matching and release rules as remove_SMSSendAck, keyed on the LogoAnimation
        /// delegate field.
        /// </summary>
        public void remove_LogoAnimation(  __MFB181Control_LogoAnimationEventHandler Old )
        {
            Monitor.Enter( this ) ;
            try
            {
                int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                    if (pSink.m_LogoAnimationDelegate != null && (pSink.m_LogoAnimationDelegate.Equals(Old)) )
                    {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);

                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same steps as add_SMSSendAck, but the handler is stored in the IncomingLogo delegate
        /// field.
        /// </summary>
        public void add_IncomingLogo(  __MFB181Control_IncomingLogoEventHandler New )
        {
            Monitor.Enter( this ) ;
            try
            {
                if (null == m_ConnectionPoint)
                    Init();
                __MFB181Control_SinkHelper pSink = new __MFB181Control_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(pSink, out cookie);
                pSink.m_dwCookie = cookie;
                pSink.m_IncomingLogoDelegate = New;
                m_aEventSinkHelpers.Add(pSink);
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same matching and release rules as remove_SMSSendAck, keyed on the IncomingLogo delegate
        /// field.
        /// </summary>
        public void remove_IncomingLogo(  __MFB181Control_IncomingLogoEventHandler Old )
        {
            Monitor.Enter( this ) ;
            try
            {
                int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                    if (pSink.m_IncomingLogoDelegate != null && (pSink.m_IncomingLogoDelegate.Equals(Old)) )
                    {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);

                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same steps as add_SMSSendAck, but the handler is stored in the IncomingSMS delegate
        /// field.
        /// </summary>
        public void add_IncomingSMS(  __MFB181Control_IncomingSMSEventHandler New )
        {
            Monitor.Enter( this ) ;
            try
            {
                if (null == m_ConnectionPoint)
                    Init();
                __MFB181Control_SinkHelper pSink = new __MFB181Control_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(pSink, out cookie);
                pSink.m_dwCookie = cookie;
                pSink.m_IncomingSMSDelegate = New;
                m_aEventSinkHelpers.Add(pSink);
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same matching and release rules as remove_SMSSendAck, keyed on the IncomingSMS delegate
        /// field.
        /// </summary>
        public void remove_IncomingSMS(  __MFB181Control_IncomingSMSEventHandler Old )
        {
            Monitor.Enter( this ) ;
            try
            {
                int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                    if (pSink.m_IncomingSMSDelegate != null && (pSink.m_IncomingSMSDelegate.Equals(Old)) )
                    {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);

                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same steps as add_SMSSendAck, but the handler is stored in the IncomingCall delegate
        /// field.
        /// </summary>
        public void add_IncomingCall(  __MFB181Control_IncomingCallEventHandler New )
        {
            Monitor.Enter( this ) ;
            try
            {
                if (null == m_ConnectionPoint)
                    Init();
                __MFB181Control_SinkHelper pSink = new __MFB181Control_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(pSink, out cookie);
                pSink.m_dwCookie = cookie;
                pSink.m_IncomingCallDelegate = New;
                m_aEventSinkHelpers.Add(pSink);
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }
        /// <summary>
        /// Same matching and release rules as remove_SMSSendAck, keyed on the IncomingCall delegate
        /// field.
        /// </summary>
        public void remove_IncomingCall(  __MFB181Control_IncomingCallEventHandler Old )
        {
            Monitor.Enter( this ) ;
            try
            {
                int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                    if (pSink.m_IncomingCallDelegate != null && (pSink.m_IncomingCallDelegate.Equals(Old)) )
                    {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);

                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }

        /// <summary>
        /// The cast makes a container that does not implement the connection-point container
        /// interface fail here with an InvalidCastException rather than at the first subscription.
        /// No connection point is fetched until a handler is added.
        /// </summary>
        public __MFB181Control_EventProvider( System.Object container )
        {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container ;
        }

        /// <summary>
        /// Unadvises every listed sink by its cookie, releases the connection point and clears both
        /// fields, returning the provider to its state before any subscription. When no connection
        /// point is held it does nothing, so calling it again is harmless.
        /// </summary>
        private void ReleaseAllSinks( )
        {
            Monitor.Enter( this ) ;
            try
            {
                if (m_ConnectionPoint != null)
                {
                    // Init and the last removal set or clear the list together with the connection point.
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        __MFB181Control_SinkHelper pSink = (__MFB181Control_SinkHelper) m_aEventSinkHelpers[i];
                        // Each sink was advised separately, so each needs its own Unadvise with
                        // the cookie saved when it was added.
                        m_ConnectionPoint.Unadvise(pSink.m_dwCookie);
                    }
                    // Only after all sinks are disconnected is the runtime wrapper for the
                    // connection point released; clearing the fields afterwards makes a later add
                    // start over through Init.
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit( this ) ;
            }
        }

	/// <summary>
	/// Tears down every subscription through ReleaseAllSinks; because that method does nothing once
	/// the connection point is gone, a second Dispose call has no effect.
	/// </summary>
	public void Dispose( )
	{
            ReleaseAllSinks() ;
            // The sinks are already released here, so the runtime is told not to run the
            // finalizer.
            GC.SuppressFinalize( this ) ;
	}
    }
}
