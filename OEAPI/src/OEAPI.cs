/*
 * Declares the COM interop surface for a native automation object that exposes menu items, message
 * windows, toolbars and buttons. Managed code creates the object with `new OEAPIObj()`, which the
 * CoClass attribute turns into an OEAPIObjClass instance. Its extern methods are forwarded to the
 * native object, and they hand back further wrappers typed as OEMenuItem, OEToolbar, OEMsgWnd or
 * OEMenu. Native callbacks arrive through dispinterfaces matched by DispId, and each callback has
 * a delegate type of the same shape. Adding a handler to the OnNewMessageInOutbox event goes
 * through IOEAPIObjEvents_EventProvider, which finds the connection point on the first add and
 * advises one sink for each handler.
 */
namespace OEAPI
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// With no InterfaceType this interface is dual, so calls bind through the vtable. The member
    /// order below must match the native interface slot order; reordering or inserting members
    /// shifts every later call onto the wrong native method.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation), Guid("12BAF158-264C-464B-9D58-C83B3781DD4C")]
    public interface IOEMenuItem
    {
        /// <summary>
        /// InternalCall with no body means the call has no managed implementation; the runtime
        /// dispatches it to the native interface slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Create([In] int menuId, [MarshalAs(UnmanagedType.BStr), In] string name);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Destroy();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CreateBefore([In] int menuId, [In, MarshalAs(UnmanagedType.BStr)] string name, [In, MarshalAs(UnmanagedType.BStr)] string before, [In] int subString);
        /// <summary>
        /// The returned interface pointer is wrapped in a runtime callable wrapper typed as
        /// OEMenuItem; a null pointer comes back as null, so callers should check before using it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEMenuItem CreateSubItem([MarshalAs(UnmanagedType.BStr), In] string name);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetEnabled([In] int enabled);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEMenuItem CreateSeparator();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetCheck([In] int check);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetChecked([In] int @checked);
        [MethodImpl(MethodImplOptions.InternalCall)]
        int IsChecked();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetVisible([In] int visible);
        [MethodImpl(MethodImplOptions.InternalCall)]
        int IsVisible();
        [MethodImpl(MethodImplOptions.InternalCall)]
        int IsEnabled();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetText([MarshalAs(UnmanagedType.BStr), In] string name);
        /// <summary>
        /// The BSTR the native side returns is copied into a managed string and then freed by the
        /// marshaler, so the caller owns only the managed copy.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetText();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CreateAt([In] int menuId, [MarshalAs(UnmanagedType.BStr), In] string name, [In] int position);
    }

    /// <summary>
    /// InterfaceIsIDispatch makes this a dispinterface, so events are delivered through
    /// IDispatch::Invoke by DispId. The DispId values, not the member order, must match the native
    /// source interface.
    /// </summary>
    [ComImport, Guid("12BAF157-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOEMenuItemEvents
    {
        /// <summary>
        /// Native code raises this event by calling IDispatch::Invoke with dispid 1, and
        /// OnMsgWndClick with dispid 2, so a handler is found by number rather than by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void OnClick();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void OnMsgWndClick([In] int msgWndId);
    }

    /// <summary>
    /// Not exposed to COM; the delegate matches the OnClick signature, so a managed handler of this
    /// type can be attached to that event.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEMenuItemEvents_OnClickEventHandler();

    /// <summary>
    /// The msgWndId argument is passed through unchanged from the dispid 2 callback.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEMenuItemEvents_OnMsgWndClickEventHandler([In] int msgWndId);

    /// <summary>
    /// As with IOEMenuItem, binding is through the vtable, so the member order here fixes which
    /// native slot each call reaches.
    /// </summary>
    [ComImport, Guid("12BAF15B-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEMsgWnd
    {
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetTo();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetTo([MarshalAs(UnmanagedType.BStr), In] string address);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetCc();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetCc([In, MarshalAs(UnmanagedType.BStr)] string address);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CancelSend();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetSubject();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetSubject([MarshalAs(UnmanagedType.BStr), In] string subject);
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetBody();
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetBodyLength();
        /// <summary>
        /// The body is passed as a BSTR pointer, but [In] limits marshaling to the inbound
        /// direction, so the caller's string is not replaced by anything the callee writes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetBody([In, MarshalAs(UnmanagedType.BStr)] ref string body);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetBodyHTML([In, MarshalAs(UnmanagedType.BStr)] ref string body);
        /// <summary>
        /// The enum result travels as its underlying int, and the same value can be passed back to
        /// CreateInMsgWnd and the GetMsgWnd* methods on OEAPIObjClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        tagWNDSTYLE GetWndStyle();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SendMail();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SendKey([In] int keyCode, [In] int controlCode, [In] int setForeground);
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetID();
        /// <summary>
        /// Looks up a toolbar by its position in the window, whereas GetToolbar below takes a
        /// toolbar id; mixing the two kinds of number selects a different toolbar or none.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEToolbar GetToolbarByIndex([In] int toolbarIndex);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEToolbar GetToolbar([In] int toolbarId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenu GetMenu([In] int menuIdx);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEMenuItem GetMenuItem([In] int itemId);
        /// <summary>
        /// Returned as a late-bound IDispatch object, so the caller casts it or invokes members by
        /// name; the marshaler does not check any particular interface.
        /// </summary>
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        object GetIHTMLDocument2();
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        string GetBcc();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetBcc([In, MarshalAs(UnmanagedType.BStr)] string address);
    }

    /// <summary>
    /// Message-window events: dispid 1 carries toolbar and button ids, 2 carries menu index and
    /// item id, and 3 signals a close.
    /// </summary>
    [ComImport, Guid("12BAF15A-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOEMsgWndEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void OnToolbarButtonClicked([In] int toolbarId, [In] int buttonId);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void OnMenuItemClicked([In] int menuIndex, [In] int menuItemId);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void OnClose([In] int isMainWindow);
    }

    /// <summary>
    /// Each of these three delegates mirrors one IOEMsgWndEvents method, argument for argument, so
    /// handlers receive the ids exactly as the native side sends them.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEMsgWndEvents_OnToolbarButtonClickedEventHandler([In] int toolbarId, [In] int buttonId);

    [ComVisible(false)]
    public delegate void IOEMsgWndEvents_OnMenuItemClickedEventHandler([In] int menuIndex, [In] int menuItemId);

    [ComVisible(false)]
    public delegate void IOEMsgWndEvents_OnCloseEventHandler([In] int isMainWindow);

    [ComImport, Guid("12BAF140-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEToolbar
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetShown([In] int show);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEButton CreateButton([In, MarshalAs(UnmanagedType.BStr)] string name, [In, MarshalAs(UnmanagedType.BStr)] string bmpNormal, [In, MarshalAs(UnmanagedType.BStr)] string bmpMouseOver);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEButton CreateSeparator();
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetID();
        /// <summary>
        /// Create attaches the toolbar to the main window and takes an id; CreateInMsgWnd adds a
        /// window style that selects the kind of message window.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Create([In] int oeapiId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CreateInMsgWnd([In] tagWNDSTYLE wndStyle, [In] int oeapiId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Destroy();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetLargeButtons([In] int largeBtns);
        /// <summary>
        /// GetNextButtonID takes no argument, so the position between calls is held by the native
        /// toolbar; the walk starts with GetFirstButtonID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetFirstButtonID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetNextButtonID();
        /// <summary>
        /// GetButton takes a button id, such as the ids from the first/next walk or an
        /// OnButtonClicked argument, while GetButtonByIndex takes a position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEButton GetButton([In] int buttonId);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        OEButton GetButtonByIndex([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetHandle();
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetMaxTextRows([In] int rows);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void EnableTooltips([In] int bEnable);
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetMaskColor([In] int color);
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetMaskColor();
        [MethodImpl(MethodImplOptions.InternalCall)]
        int SetPictureSize([In] int cx, [In] int cy);
        /// <summary>
        /// Both sizes are written through out parameters, and the int result is returned separately
        /// from them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        int GetPictureSize(out int cx, out int cy);
    }

    [ComImport, Guid("12BAF155-264C-464B-9D58-C83B3781DD4C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOEToolbarEvents
    {
        /// <summary>
        /// OnButtonClicked is dispid 1 and OnButtonMsgWndClicked is dispid 2; the second also
        /// carries the id of the message window where the click happened.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void OnButtonClicked([In] int buttonId);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void OnButtonMsgWndClicked([In] int buttonId, [In] int msgWndId);
    }

    /// <summary>
    /// These two delegates match the toolbar event signatures one to one.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEToolbarEvents_OnButtonClickedEventHandler([In] int buttonId);

    [ComVisible(false)]
    public delegate void IOEToolbarEvents_OnButtonMsgWndClickedEventHandler([In] int buttonId, [In] int msgWndId);

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated; members are reached through
    /// IOEAPIObj. ComSourceInterfaces names the event interface with a double-NUL terminated list,
    /// which is the format that attribute requires.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("12BAF138-264C-464B-9D58-C83B3781DD4C"), ComSourceInterfaces("OEAPI.IOEAPIObjEvents\0\0"), ClassInterface(ClassInterfaceType.None)]
    public class OEAPIObjClass : IOEAPIObj, OEAPIObj, IOEAPIObjEvents_Event
    {
        /// <summary>
        /// Each extern virtual method is forwarded by the runtime to the native object through the
        /// interface that declares it, so these signatures must agree with the interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SendKey([In] int keyCode, [In] int controlCode, [In] int setForeground);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveAllToolbars();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveAllMenuItems();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SendAndReceiveMessages();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SendMessage([In] int folderId, [In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetSelectedMessageID([In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSelectedMessageID([In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetSelectedFolderID([In] int selFolderId);
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void OpenCurrentMessage();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ComposeMessage();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetOEMainWindow();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetSelectedFolderID();
        /// <summary>
        /// GetFirstSelectedMessageID starts the walk and GetNextSelectedMessageID continues it with
        /// no argument, so the position is kept on the native side between calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetFirstSelectedMessageID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetNextSelectedMessageID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetCurrentMessageID();
        /// <summary>
        /// Message windows, toolbars and menu items are walked the same way, with a first call
        /// followed by repeated next calls on the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetFirstMsgWndID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetNextMsgWndID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetActiveMsgWndID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetFirstToolbarID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetNextToolbarID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetFirstMenuItemID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int GetNextMenuItemID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int IsAnyMessageSelected();
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEMenu GetMenu([In] int index);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEToolbar CreateToolbar();
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEMenuItem GetMenuItem([In] int itemId);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEToolbar GetOEToolbar();
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEMsgWnd GetMsgWnd([In] int msgWndId);
        /// <summary>
        /// The tagWNDSTYLE argument selects which kind of message window the toolbar, menu or menu
        /// item belongs to in these methods.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEToolbar CreateToolbarInMsgWnd([In] tagWNDSTYLE wndStyle);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEMenu GetMsgWndMenu([In] tagWNDSTYLE wndStyle, [In] int index);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEMenuItem GetMsgWndMenuItem([In] tagWNDSTYLE wndStyle, [In] int itemId);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEToolbar GetOEToolbarInMsgWnd([In] tagWNDSTYLE wndStyle);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern OEToolbar GetToolbar([In] int toolbarId);
        /// <summary>
        /// Adding or removing a handler here is routed through IOEAPIObjEvents_Event to the event
        /// provider named by its ComEventInterface attribute.
        /// </summary>
        public virtual extern event IOEAPIObjEvents_OnNewMessageInOutboxEventHandler OnNewMessageInOutbox;
    }

    /// <summary>
    /// CoClass makes `new OEAPIObj()` compile to creating OEAPIObjClass and casting the result, so
    /// callers can program against the interface alone.
    /// </summary>
    [ComImport, Guid("12BAF137-264C-464B-9D58-C83B3781DD4C"), CoClass(typeof(OEAPIObjClass))]
    public interface OEAPIObj : IOEAPIObj, IOEAPIObjEvents_Event
    {
    }

    /// <summary>
    /// OEMenuItem carries the same GUID as IOEMenuItem and adds no members, so a cast to either one
    /// reaches the same native interface.
    /// </summary>
    [ComImport, Guid("12BAF158-264C-464B-9D58-C83B3781DD4C")]
    public interface OEMenuItem : IOEMenuItem
    {
    }

    [ComImport, Guid("12BAF168-264C-464B-9D58-C83B3781DD4C")]
    public interface OEMenu : IOEMenu
    {
    }

    [ComImport, Guid("12BAF15B-264C-464B-9D58-C83B3781DD4C")]
    public interface OEMsgWnd : IOEMsgWnd
    {
    }

    [ComImport, Guid("12BAF140-264C-464B-9D58-C83B3781DD4C")]
    public interface OEToolbar : IOEToolbar
    {
    }

    [ComImport, Guid("12BAF144-264C-464B-9D58-C83B3781DD4C")]
    public interface OEButton : IOEButton
    {
    }

    public enum tagWNDSTYLE
    {
    }

    public enum tagOE_DATABASE_TRANSACTION
    {
    }

    /// <summary>
    /// Adding a handler to an event of the COM object goes through IOEAPIObjEvents_EventProvider,
    /// which the runtime creates with the object itself.
    /// </summary>
    [ComEventInterface(typeof(IOEAPIObjEvents), typeof(IOEAPIObjEvents_EventProvider)), ComVisible(false)]
    public interface IOEAPIObjEvents_Event
    {
        /// <summary>
        /// The only event exposed on the object; its add and remove accessors run in
        /// IOEAPIObjEvents_EventProvider.
        /// </summary>
        event IOEAPIObjEvents_OnNewMessageInOutboxEventHandler OnNewMessageInOutbox;
    }

    /// <summary>
    /// Each handler gets a sink of its own, advised on the IOEAPIObjEvents connection point; its
    /// cookie unadvises it again when the handler is removed.
    /// </summary>
    internal sealed class IOEAPIObjEvents_EventProvider : IOEAPIObjEvents_Event
    {
        /// <summary>
        /// Cast from the constructor argument; if that object is not a connection point container,
        /// the cast throws when the provider is created.
        /// </summary>
        private readonly IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Stays null until the first handler is added, because it is looked up lazily in the add
        /// accessor.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Holds one sink for each add call still in effect; remove searches this list to find the
        /// cookie to unadvise.
        /// </summary>
        private readonly ArrayList m_aEventSinkHelpers = new ArrayList();

        /// <summary>
        /// Receives the COM object whose events are being subscribed.
        /// </summary>
        internal IOEAPIObjEvents_EventProvider(object pointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pointContainer;
        }

        public event IOEAPIObjEvents_OnNewMessageInOutboxEventHandler OnNewMessageInOutbox
        {
            add
            {
                // Locking serialises add and remove, so the lazy lookup runs once and the sink
                // list is never changed by two threads at the same time.
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                    {
                        // The GUID comes from the Guid attribute on IOEAPIObjEvents, which names
                        // the connection point the native object has to offer.
                        Guid eventsGuid = typeof(IOEAPIObjEvents).GUID;
                        m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out m_ConnectionPoint);
                    }
                    IOEAPIObjEvents_SinkHelper sink = new IOEAPIObjEvents_SinkHelper();
                    // Advise writes the cookie into the sink's m_dwCookie field, and Unadvise
                    // needs that cookie later. Adding the same delegate twice creates two
                    // separately advised sinks, so it takes two removes to take both off.
                    m_ConnectionPoint.Advise(sink, out sink.m_dwCookie);
                    sink.m_OnNewMessageInOutboxDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    // Only the first sink whose delegate equals the one being removed is
                    // unadvised. If none matches, including when nothing was ever added, the loop
                    // finds nothing, the connection point is not touched, and the call does
                    // nothing.
                    foreach (IOEAPIObjEvents_SinkHelper sink in m_aEventSinkHelpers)
                    {
                        // Delegate Equals compares the target and method, so a new delegate built
                        // from the same method and instance still matches the stored one.
                        if (sink.m_OnNewMessageInOutboxDelegate != null && sink.m_OnNewMessageInOutboxDelegate.Equals(value))
                        {
                            // The sink is unadvised before it is dropped from the list, so its
                            // cookie is still at hand when the connection point needs it.
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            m_aEventSinkHelpers.Remove(sink);
                            // Returning right after the Remove keeps the foreach from moving on
                            // over the modified ArrayList, which would throw
                            // InvalidOperationException.
                            return;
                        }
                    }
                }
            }
        }
    }
}
