/*
 * Declares the managed side of a COM automation API so .NET code can call toolbar, button, menu,
 * message-window, folder and message-selection operations on a COM object and receive its
 * callbacks. The three call interfaces (IOEAPIObj, IOEButton, IOEMenu) are dual interfaces, and
 * their methods have no C# bodies; the runtime forwards each call to the COM object. The three
 * event interfaces are dispatch-only and are matched to the object's callbacks by DispId. Each
 * event has a ComVisible(false) delegate with the same parameter list, so handlers can be written
 * against the event signatures. Many getters come in GetFirst…/GetNext… pairs whose second call
 * takes no argument, so enumeration relies on position state kept by the COM object between the
 * two calls.
 */
namespace OEAPI
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Top-level entry interface. Because it is marked ComImport and FDual, the runtime binds its
    /// methods to the COM object's vtable by declaration order, so members here must not be
    /// reordered, inserted or removed, or calls will reach the wrong slot. The Guid is the
    /// interface identifier the runtime requests from the object.
    /// </summary>
    [Guid("12BAF137-264C-464B-9D58-C83B3781DD4C")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IOEAPIObj
    {
        /// <summary>
        /// The InternalCall/Runtime attribute on every member means the runtime supplies the
        /// implementation as a COM call. There is no managed code to step into, and any failure
        /// surfaces from the COM call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetID();
        /// <summary>
        /// The int index is passed by value. The returned interface pointer is wrapped for managed
        /// use as the OEMenu type, which is also what GetMsgWndMenu returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenu GetMenu([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMsgWnd GetMsgWnd([In] int msgWndId);
        /// <summary>
        /// This method and GetOEToolbarInMsgWnd both take only a tagWNDSTYLE. Unlike CreateToolbar
        /// and GetOEToolbar below, the toolbar is chosen by that style value and not by any window
        /// ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEToolbar CreateToolbarInMsgWnd([In] tagWNDSTYLE wndStyle);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEToolbar GetOEToolbarInMsgWnd([In] tagWNDSTYLE wndStyle);
        /// <summary>
        /// GetFirstMsgWndID starts an enumeration and GetNextMsgWndID continues it. Since the Next
        /// call has no parameter, interleaving two enumerations of message windows on the same
        /// object would share one position. The IDs obtained here are the msgWndId values accepted
        /// by GetMsgWnd.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetFirstMsgWndID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNextMsgWndID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetActiveMsgWndID();
        /// <summary>
        /// All three arguments are plain 32-bit ints, including setForeground. Callers pass a
        /// number rather than a bool, and no boolean conversion happens during marshalling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SendKey([In] int keyCode, [In] int controlCode, [In] int setForeground);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEToolbar CreateToolbar();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEToolbar GetOEToolbar();
        /// <summary>
        /// A second first/next pair, this one over toolbar IDs. Each ID it yields is what
        /// GetToolbar expects as toolbarId, and it is the same toolbarId that
        /// OnToolbarButtonClicked reports.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetFirstToolbarID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNextToolbarID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEToolbar GetToolbar([In] int toolbarId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveAllToolbars();
        /// <summary>
        /// A first/next pair over menu item IDs, which feed GetMenuItem. It has the same single
        /// shared position as the other pairs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetFirstMenuItemID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNextMenuItemID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenuItem GetMenuItem([In] int itemId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveAllMenuItems();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SendAndReceiveMessages();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SendMessage([In] int folderId, [In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetOEMainWindow();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetSelectedFolderID();
        /// <summary>
        /// The selected-message enumeration also keeps its position on the COM side between
        /// GetFirstSelectedMessageID and GetNextSelectedMessageID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetFirstSelectedMessageID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNextSelectedMessageID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetCurrentMessageID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetSelectedMessageID([In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddSelectedMessageID([In] int msgId);
        /// <summary>
        /// The result is returned as an int, not a bool, so callers test the number themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsAnyMessageSelected();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetSelectedFolderID([In] int selFolderId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OpenCurrentMessage();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ComposeMessage();
        /// <summary>
        /// Unlike GetMenu, which takes only an index, this overload also needs a tagWNDSTYLE. The
        /// same pairing applies to GetMsgWndMenuItem.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenu GetMsgWndMenu([In] tagWNDSTYLE wndStyle, [In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenuItem GetMsgWndMenuItem([In] tagWNDSTYLE wndStyle, [In] int itemId);
    }

    /// <summary>
    /// Callback interface the COM object invokes through IDispatch. Because it is
    /// InterfaceIsIDispatch, each method is located by its DispId rather than by position.
    /// Declaration order is therefore irrelevant, but changing any DispId value stops that callback
    /// from being delivered.
    /// </summary>
    [Guid("12BAF139-264C-464B-9D58-C83B3781DD4C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IOEAPIObjEvents
    {
        /// <summary>
        /// The order in which DispId and MethodImpl appear varies between members and has no
        /// effect. Only the number matters, and numbers 1 to 14 are each used once in this
        /// interface.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnToolbarButtonClicked([In] int toolbarId, [In] int buttonId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(2)]
        void OnMenuItemClicked([In] int menuIndex, [In] int menuItemId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(3)]
        void OnFolderSelectionChanged([In] int folderId);
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnMessageSelectionChanged();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(5)]
        void OnCurrentMessageChanged([In] int msgId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(6)]
        void OnMessageDownloadStarted();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(7)]
        void OnMessageDownloadFinished();
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnNewMessageInOutbox([In] int msgId);
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnToolbarButtonMsgWndClicked([In] int toolbarId, [In] int buttonId, [In] int msgWndId);
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnSendButtonMsgWndClicked([In] int msgWndId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(11)]
        void OnNewMsgWnd([In] int msgWndId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(12)]
        void OnMsgWndClosed([In] int msgWndId, [In] int isMainWindow);
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnDatabaseChange([In] tagOE_DATABASE_TRANSACTION dt, [In] int folderId, [In] int objId, [In] int newParentId);
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnMsgWndMenuItemClicked([In] int menuIndex, [In] int menuItemId, [In] int msgWndId);
    }

    /// <summary>
    /// Each IOEAPIObjEvents_…EventHandler delegate repeats its event method's parameters one for
    /// one. ComVisible(false) keeps these delegates out of what is exposed to COM, so they are used
    /// only on the managed side.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnCurrentMessageChangedEventHandler([In] int msgId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnDatabaseChangeEventHandler([In] tagOE_DATABASE_TRANSACTION dt, [In] int folderId, [In] int objId, [In] int newParentId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnFolderSelectionChangedEventHandler([In] int folderId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMenuItemClickedEventHandler([In] int menuIndex, [In] int menuItemId);

    /// <summary>
    /// The two download delegates take no arguments, matching OnMessageDownloadStarted and
    /// OnMessageDownloadFinished.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMessageDownloadFinishedEventHandler();

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMessageDownloadStartedEventHandler();

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMessageSelectionChangedEventHandler();

    /// <summary>
    /// isMainWindow is an int, mirroring the event method, so handlers receive a number rather than
    /// a bool.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMsgWndClosedEventHandler([In] int msgWndId, [In] int isMainWindow);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnMsgWndMenuItemClickedEventHandler([In] int menuIndex, [In] int menuItemId, [In] int msgWndId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnNewMessageInOutboxEventHandler([In] int msgId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnNewMsgWndEventHandler([In] int msgWndId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnSendButtonMsgWndClickedEventHandler([In] int msgWndId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnToolbarButtonClickedEventHandler([In] int toolbarId, [In] int buttonId);

    [ComVisible(false)]
    public delegate void IOEAPIObjEvents_OnToolbarButtonMsgWndClickedEventHandler([In] int toolbarId, [In] int buttonId, [In] int msgWndId);

    /// <summary>
    /// Dual interface for a single toolbar button. As with IOEAPIObj, the vtable binding depends on
    /// declaration order, so the member sequence is fixed.
    /// </summary>
    [Guid("12BAF144-264C-464B-9D58-C83B3781DD4C")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IOEButton
    {
        /// <summary>
        /// The three string arguments are marshalled as BSTRs. The marshaller allocates each BSTR
        /// for the call and frees it afterwards, so the caller keeps owning the .NET strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Create([In] int toolbarId, [In, MarshalAs(UnmanagedType.BStr)] string name, [In, MarshalAs(UnmanagedType.BStr)] string bmpNormal, [In, MarshalAs(UnmanagedType.BStr)] string bmpMouseOver);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CreateSeparator([In] int toolbarId);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Destroy();
        /// <summary>
        /// Returns another OEButton for the created sub-button, while Create and CreateSeparator
        /// return nothing. Sub-buttons can therefore be configured directly from the returned
        /// reference.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        OEButton CreateSubButton([In, MarshalAs(UnmanagedType.BStr)] string name, [In, MarshalAs(UnmanagedType.BStr)] string bmpNormal, [In, MarshalAs(UnmanagedType.BStr)] string bmpMouseOver);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetEnabled([In] int enabled);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetShown([In] int show);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetName([In, MarshalAs(UnmanagedType.BStr)] string name);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetImageNormal([In, MarshalAs(UnmanagedType.BStr)] string bmpNormal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetImageMouseOver([In, MarshalAs(UnmanagedType.BStr)] string bmp);
        /// <summary>
        /// Sub-buttons can be enumerated by ID with this first/next pair, whose position is held by
        /// the COM object. They can also be fetched positionally through GetSubButtonByIndex, which
        /// takes an index rather than an ID.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetFirstSubButtonID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetNextSubButtonID();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEButton GetSubButtonByIndex([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsSeparator();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetPopupStyle([In] int popup);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCheckStyle([In] int check);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetChecked([In] int @checked);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsChecked();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetTooltip([In, MarshalAs(UnmanagedType.BStr)] string tooltip);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsVisible();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int IsEnabled();
        /// <summary>
        /// The BSTR returned by the COM object is converted into a .NET string by the marshaller,
        /// which also releases the BSTR. The caller gets an ordinary managed string.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        string GetName();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEButton CreateSubSeparator();
        /// <summary>
        /// Takes a stdole.IPictureDisp interface, so the project must reference the stdole interop
        /// assembly. ComAliasName records the type-library name of that type, and the picture
        /// object is passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetPicture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp normal);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetPictureMouseOver([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp over);
    }

    /// <summary>
    /// Dispatch-only callback interface for a single button. OnClick uses DispId 1 and
    /// OnMsgWndClick uses DispId 2, which adds the ID of the message window where the click
    /// happened.
    /// </summary>
    [Guid("12BAF156-264C-464B-9D58-C83B3781DD4C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IOEButtonEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        void OnClick();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(2)]
        void OnMsgWndClick([In] int msgWndId);
    }

    /// <summary>
    /// Delegate shapes matching IOEButtonEvents.OnClick and OnMsgWndClick, kept invisible to COM
    /// like the other handler delegates.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEButtonEvents_OnClickEventHandler();

    [ComVisible(false)]
    public delegate void IOEButtonEvents_OnMsgWndClickEventHandler([In] int msgWndId);

    /// <summary>
    /// Dual interface for one menu. Every Create… method returns an OEMenuItem for the new entry,
    /// and the vtable order of these members must be preserved.
    /// </summary>
    [Guid("12BAF168-264C-464B-9D58-C83B3781DD4C")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IOEMenu
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetIndex();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenuItem CreateItem([In, MarshalAs(UnmanagedType.BStr)] string name);
        /// <summary>
        /// CreateItemBefore and CreateSeparatorBefore locate the insertion point by a string
        /// argument plus an int. CreateItemAt and CreateSeparatorAt use a numeric position instead.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        OEMenuItem CreateItemBefore([In, MarshalAs(UnmanagedType.BStr)] string name, [In, MarshalAs(UnmanagedType.BStr)] string before, [In] int subString);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        OEMenuItem CreateSeparator();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenuItem CreateSeparatorBefore([In, MarshalAs(UnmanagedType.BStr)] string before, [In] int subString);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMenuItem CreateItemAt([In, MarshalAs(UnmanagedType.BStr)] string name, [In] int position);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        OEMenuItem CreateSeparatorAt([In] int position);
    }

    /// <summary>
    /// Dispatch-only callbacks for a menu. OnItemClicked (DispId 1) reports an item ID, and
    /// OnMsgWndItemClicked (DispId 2) adds the message window ID. Delivery depends only on these
    /// DispIds.
    /// </summary>
    [Guid("12BAF167-264C-464B-9D58-C83B3781DD4C")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface IOEMenuEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        void OnItemClicked([In] int itemId);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnMsgWndItemClicked([In] int itemId, [In] int msgWndId);
    }

    /// <summary>
    /// Handler delegates mirroring the two IOEMenuEvents methods parameter for parameter, not
    /// exposed to COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void IOEMenuEvents_OnItemClickedEventHandler([In] int itemId);

    [ComVisible(false)]
    public delegate void IOEMenuEvents_OnMsgWndItemClickedEventHandler([In] int itemId, [In] int msgWndId);
}
