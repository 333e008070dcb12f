namespace OEAPIINITCOM
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only interface, so the DispId values 1 and 2 must match the component's event
    /// numbering; the member order here does not matter.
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
    /// ClassInterfaceType.None means COM sees this sink only through IOEInitEvents; the component
    /// calls OnInitOEAPI and OnShutdownOEAPI on it by dispatch ID.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEInitEvents_SinkHelper : IOEInitEvents
    {
        public IOEInitEvents_OnShutdownOEAPIEventHandler m_OnShutdownOEAPIDelegate;
        public IOEInitEvents_OnInitOEAPIEventHandler m_OnInitOEAPIDelegate;
        /// <summary>
        /// Holds the connection-point cookie while the sink is advised; it stays 0 until a
        /// connection is made.
        /// </summary>
        public int m_dwCookie;

        public void OnShutdownOEAPI()
        {
             // A null delegate means no handler is attached, so the event is silently dropped
             // rather than throwing back into the component.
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
                
        internal IOEInitEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnShutdownOEAPIDelegate = null;
            this.m_OnInitOEAPIDelegate = null;        
        }
    }

    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public delegate void IOEInitEvents_OnShutdownOEAPIEventHandler();

    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public delegate void IOEInitEvents_OnInitOEAPIEventHandler();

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
        
        /// <summary>
        /// Reports a count that ResetOEAPIInitInitializedObjectsCount sets back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetOEAPIInitInitializedObjectsCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ResetOEAPIInitInitializedObjectsCount();
    }

    [ComImport, Guid("12BAF072-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEIdentity
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetCurrentIdentity();
    }

    /// <summary>
    /// FCanCreate marks a class that COM can instantiate directly with new; the GUID is the class
    /// ID used for creation.
    /// </summary>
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
    /// ComSourceInterfaces names IOEInitEvents as the event source; the trailing "\0\0" ends the
    /// list of source interface names, so a second interface would go before it.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("12BAF052-264C-464B-9D58-C83B3781DD4B"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("OEAPIINITCOM.IOEInitEvents\0\0")]
    public class OEAPIInitClass : IOEAPIInit, OEAPIInit, IOEInitEvents_Event
    {

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int IsOEAPIActive();
    }
}
