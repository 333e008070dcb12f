/*
 * Declares managed views of a COM component: interfaces for an activity check, init-state counters
 * and a current identity string, classes created through the CoClass-marked interfaces, and the
 * IOEInitEvents event source. Adding a handler to OnInitOEAPI or OnShutdownOEAPI on an
 * OEAPIInitClass instance goes to IOEInitEvents_EventProvider. On first use it finds the
 * IOEInitEvents connection point, then advises one IOEInitEvents_SinkHelper per handler and keeps
 * it in a list. When the component fires an event on a sink, the sink calls the delegate it holds.
 * Removing a handler unadvises the first sink holding an equal delegate and drops it from the
 * list.
 */
namespace OEAPIINITCOM
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only event interface, so the component fires events on a sink through
    /// IDispatch::Invoke using DispIds 1 and 2.
    /// </summary>
    [ComImport, Guid("12BAF050-264C-464B-9D58-C83B3781DD4B"), InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOEInitEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnInitOEAPI();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnShutdownOEAPI();
    }

    /// <summary>
    /// This object is passed to IConnectionPoint.Advise, and ClassInterfaceType.None means COM sees
    /// only IOEInitEvents on it. The provider sets just one of its two delegates, right after
    /// advising it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEInitEvents_SinkHelper : IOEInitEvents
    {
        public IOEInitEvents_OnShutdownOEAPIEventHandler m_OnShutdownOEAPIDelegate;
        public IOEInitEvents_OnInitOEAPIEventHandler m_OnInitOEAPIDelegate;
        /// <summary>
        /// Holds the cookie that Advise returns; Unadvise needs it to detach this sink.
        /// </summary>
        public int m_dwCookie;

        public void OnShutdownOEAPI()
        {
             // An event whose delegate is null here is ignored; for example, a sink made for an
             // OnInitOEAPI handler ignores OnShutdownOEAPI.
             if (m_OnShutdownOEAPIDelegate != null) {
                 m_OnShutdownOEAPIDelegate();
                 return;
             }
        }

        public void OnInitOEAPI()
        {
             if (m_OnInitOEAPIDelegate != null) {
                 m_OnInitOEAPIDelegate();
                 return;
             }
        }
                
        /// <summary>
        /// Internal, so sinks are only created inside this assembly, by the provider's Advise.
        /// </summary>
        internal IOEInitEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnShutdownOEAPIDelegate = null;
            this.m_OnInitOEAPIDelegate = null;        
        }
    }

    [ComVisible(false)]
    public delegate void IOEInitEvents_OnShutdownOEAPIEventHandler();

    [ComVisible(false)]
    public delegate void IOEInitEvents_OnInitOEAPIEventHandler();

    /// <summary>
    /// With no InterfaceType attribute this imported interface is treated as dual, so its member
    /// order has to match the component's vtable.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    [Guid("12BAF051-264C-464B-9D58-C83B3781DD4B")]
    public interface IOEAPIInit
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        int IsOEAPIActive();
    }

    [ComImport, Guid("12BAF051-264C-464B-9D58-C83B3781DD4D"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEAPIInitState
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetOEAPIInitObjectsCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetOEAPIInitInitializedObjectsCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ResetOEAPIInitInitializedObjectsCount();
    }

    [ComImport, Guid("12BAF072-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEIdentity
    {
        /// <summary>
        /// The BSTR the component returns is converted to a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCurrentIdentity();
    }

    [ComImport, Guid("12BAF062-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class OEIdentityClass : IOEIdentity, OEIdentity
    {

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetCurrentIdentity();
    }

    [ComImport, Guid("12BAF052-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class OEAPIInitStateClass : IOEAPIInitState, OEAPIInitState
    {

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetOEAPIInitObjectsCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetOEAPIInitInitializedObjectsCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetOEAPIInitInitializedObjectsCount();
    }

    /// <summary>
    /// The null-terminated ComSourceInterfaces list names IOEInitEvents as the source interface.
    /// Together with IOEInitEvents_Event, this lets the runtime route adding and removing handlers
    /// to the event provider.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("12BAF052-264C-464B-9D58-C83B3781DD4B"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("OEAPIINITCOM.IOEInitEvents\0\0")]
    public class OEAPIInitClass : IOEAPIInit, OEAPIInit, IOEInitEvents_Event
    {

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int IsOEAPIActive();

        /// <summary>
        /// The runtime supplies add and remove for these extern events through IOEInitEvents_Event.
        /// </summary>
        public virtual extern event IOEInitEvents_OnInitOEAPIEventHandler OnInitOEAPI;

        public virtual extern event IOEInitEvents_OnShutdownOEAPIEventHandler OnShutdownOEAPI;
    }
}

namespace OEAPIINITCOM
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// The CoClass attribute makes new OEAPIInit() create an OEAPIInitClass. This interface shares
    /// IOEAPIInit's GUID and adds the events.
    /// </summary>
    [ComImport, Guid("12BAF051-264C-464B-9D58-C83B3781DD4B"), CoClass(typeof(OEAPIInitClass))]
    public interface OEAPIInit : IOEAPIInit, IOEInitEvents_Event
    {
    }

    [ComImport, Guid("12BAF072-264C-464B-9D58-C83B3781DD4B"), CoClass(typeof(OEIdentityClass))]
    public interface OEIdentity : IOEIdentity
    {
    }

    [ComImport, Guid("12BAF051-264C-464B-9D58-C83B3781DD4D"), CoClass(typeof(OEAPIInitStateClass))]
    public interface OEAPIInitState : IOEAPIInitState
    {
    }

    /// <summary>
    /// Adding a handler to an event of the COM object goes through IOEInitEvents_EventProvider,
    /// which the runtime creates with the object itself.
    /// </summary>
    [ComEventInterface(typeof(IOEInitEvents), typeof(IOEInitEvents_EventProvider)), ComVisible(false)]
    public interface IOEInitEvents_Event
    {
        event IOEInitEvents_OnInitOEAPIEventHandler OnInitOEAPI;

        event IOEInitEvents_OnShutdownOEAPIEventHandler OnShutdownOEAPI;
    }

    /// <summary>
    /// Each handler gets a sink of its own, advised on the IOEInitEvents connection point; its cookie
    /// unadvises it again when the handler is removed.
    /// </summary>
    internal sealed class IOEInitEvents_EventProvider : IOEInitEvents_Event
    {
        private readonly IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Stays null until the first handler is added, then is looked up once and reused.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Keeps each advised sink referenced so that removing a handler can find it and its
        /// cookie.
        /// </summary>
        private readonly ArrayList m_aEventSinkHelpers = new ArrayList();

        internal IOEInitEvents_EventProvider(object pointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pointContainer;
        }

        /// <summary>
        /// Every call advises a new sink, even for a handler already added. Adding h twice
        /// therefore runs h twice per event.
        /// </summary>
        private IOEInitEvents_SinkHelper Advise()
        {
            if (m_ConnectionPoint == null)
            {
                Guid eventsGuid = typeof(IOEInitEvents).GUID;
                m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out m_ConnectionPoint);
            }
            IOEInitEvents_SinkHelper sink = new IOEInitEvents_SinkHelper();
            m_ConnectionPoint.Advise(sink, out sink.m_dwCookie);
            m_aEventSinkHelpers.Add(sink);
            return sink;
        }

        /// <summary>
        /// Stops at the first sink the predicate matches. The return right after Remove keeps the
        /// foreach from going on over the changed list. If no handler was ever added, the list is
        /// empty and the null connection point is never touched.
        /// </summary>
        private void Unadvise(Predicate<IOEInitEvents_SinkHelper> handles)
        {
            foreach (IOEInitEvents_SinkHelper sink in m_aEventSinkHelpers)
            {
                if (handles(sink))
                {
                    m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                    m_aEventSinkHelpers.Remove(sink);
                    return;
                }
            }
        }

        public event IOEInitEvents_OnInitOEAPIEventHandler OnInitOEAPI
        {
            add { lock (this) { Advise().m_OnInitOEAPIDelegate = value; } }
            // Only sinks holding an equal OnInitOEAPI delegate match; shutdown sinks have null
            // there and are skipped. Adding h twice and removing it once leaves one sink advised.
            remove { lock (this) { Unadvise(sink => sink.m_OnInitOEAPIDelegate != null && sink.m_OnInitOEAPIDelegate.Equals(value)); } }
        }

        public event IOEInitEvents_OnShutdownOEAPIEventHandler OnShutdownOEAPI
        {
            add { lock (this) { Advise().m_OnShutdownOEAPIDelegate = value; } }
            // Works the same way as OnInitOEAPI's remove, but matches sinks by their
            // OnShutdownOEAPI delegate.
            remove { lock (this) { Unadvise(sink => sink.m_OnShutdownOEAPIDelegate != null && sink.m_OnShutdownOEAPIDelegate.Equals(value)); } }
        }
    }
}
