#pragma warning disable 1591

namespace OESTORE {
    /// <summary>
    /// ComVisible(false) keeps these delegates out of any exported type library. Each delegate gives the managed handler shape for one folder event.
    /// Its parameter list must stay in step with the event method of the same name, or handlers
    /// bound through it will not line up.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderEvents_OnNewMessageEventHandler([System.Runtime.InteropServices.In()] int msgId);
    
    /// <summary>
    /// Takes the message id first and the unread value second, both as plain ints. Nothing but
    /// position ties each value to its meaning, so a handler with the two parameters swapped still
    /// compiles but reads them wrongly.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderEvents_OnMessageUnreadChangeEventHandler([System.Runtime.InteropServices.In()] int msgId, [System.Runtime.InteropServices.In()] int unread);
    
    /// <summary>
    /// Takes one int, the id of the message the event is about.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderEvents_OnMessageDeletedEventHandler([System.Runtime.InteropServices.In()] int msgId);
    
    /// <summary>
    /// Takes no arguments. A handler gets nothing from the call itself and must already hold
    /// whatever object it needs.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderEvents_OnDeletionEventHandler();
    
    /// <summary>
    /// IOEFolderManager Interface
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("12BAF0C9-264C-464B-9D58-C83B3781DD4B")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FOleAutomation)]
    [System.Runtime.InteropServices.ComImport()]
    public interface IOEFolderManager {
        
        /// <summary>
        /// This interface has no InterfaceTypeAttribute, so as a ComImport it is dual and
        /// early-bound calls go through the vtable in declaration order. Inserting, removing or
        /// reordering members shifts every later slot, and calls then land on the wrong native
        /// method. InternalCall marks the bodiless members, which the runtime supplies through the
        /// COM wrapper.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ActivateGlobalNotification();
        
        /// <summary>
        /// Each of the well-known folder getters takes nothing and returns one folder object. Under
        /// UnmanagedType.Interface the returned pointer is wrapped in a runtime callable wrapper,
        /// and a null pointer arrives as a null reference, so check the result before using it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetInboxFolder();
        
        /// <summary>
        /// Returns a folder object in the same way as GetInboxFolder, with the same null case.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetOutboxFolder();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetSentFolder();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetDeletedFolder();
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetDraftFolder();
        
        /// <summary>
        /// Looks a folder up by its int id instead of by role. The id is passed by value, and its
        /// meaning and valid range are decided entirely by the native side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetFolder([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Neither GetFirstFolder nor GetNextFolder takes a position argument, so the object behind
        /// this interface must keep the position between calls. Call GetFirstFolder on the same
        /// object before any GetNextFolder call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetFirstFolder();
        
        /// <summary>
        /// Continues from the position left by the previous GetFirstFolder or GetNextFolder call on
        /// this object. The caller passes no position of its own.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetNextFolder();
        
        /// <summary>
        /// Takes no id, so which folder it returns depends on state held by the object and not on
        /// anything the caller passes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEFolder GetCurrentFolder();
        
        /// <summary>
        /// PreserveSig is not set, so a failing HRESULT from the native method is raised as a
        /// COMException, and the int returned here is the method's out value rather than the
        /// HRESULT. For each call, newName is copied into a fresh BSTR that the marshaler frees
        /// afterwards.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int RenameFolder([System.Runtime.InteropServices.In()] int folderId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string newName);
        
        /// <summary>
        /// Both arguments are int, so swapping folderId and newParentId compiles without warning.
        /// The folder being moved comes first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int MoveFolder([System.Runtime.InteropServices.In()] int folderId, [System.Runtime.InteropServices.In()] int newParentId);
        
        /// <summary>
        /// Takes only the folder id. As with the other int-returning members, a native failure is
        /// thrown as an exception rather than returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int DeleteFolder([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// The parent id comes before the name, the reverse of RenameFolder, where the folder's own
        /// id leads and the new name follows.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CreateFolder([System.Runtime.InteropServices.In()] int parentFolderId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// All three arguments are int, in the order source folder, destination folder, message.
        /// The compiler cannot catch a misordered call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int CopyMessage([System.Runtime.InteropServices.In()] int srcFolderId, [System.Runtime.InteropServices.In()] int destFolderId, [System.Runtime.InteropServices.In()] int msgId);
        
        /// <summary>
        /// Uses the same argument order as CopyMessage, so call sites can switch between copy and
        /// move without reordering.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int MoveMessage([System.Runtime.InteropServices.In()] int srcFolderId, [System.Runtime.InteropServices.In()] int destFolderId, [System.Runtime.InteropServices.In()] int msgId);
    }
    
    /// <summary>
    /// _IOEFolderManagerEvents Interface
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("12BAF091-264C-464B-9D58-C83B3781DD4B")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.ComImport()]
    public interface IOEFolderManagerEvents {
        
        /// <summary>
        /// InterfaceIsIDispatch makes this interface IDispatch-only.
        /// Calls arrive by DispId rather than by member order. The ids 1 to 6 must match the
        /// dispatch ids the event source fires, while the order of declaration here does not
        /// matter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFolderCreated([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Like every event here, it delivers only an int folder id. A handler that needs more than
        /// the id has to fetch it separately.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFolderDeleted([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Fired under DispId 3. A renamed folder keeps its id in the payload, and the new name is
        /// not delivered with the event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFolderRenamed([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Fired under DispId 4 with only the moved folder's id. The new parent is not part of the
        /// event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFolderMoved([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Fired under DispId 5 with the folder id alone. No unread count is delivered.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnFolderUnreadChanged([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// The only event with two arguments. The dispatch call delivers them by position, folder
        /// id first and new message id second.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnNewMessage([System.Runtime.InteropServices.In()] int folderId, [System.Runtime.InteropServices.In()] int newMsgId);
    }
    
    /// <summary>
    /// Mirrors OnFolderCreated. The single int must stay the only parameter, or it will not line up
    /// with DispId 1.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnFolderCreatedEventHandler([System.Runtime.InteropServices.In()] int folderId);
    
    /// <summary>
    /// Mirrors OnFolderDeleted with one int folder id.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnFolderDeletedEventHandler([System.Runtime.InteropServices.In()] int folderId);
    
    /// <summary>
    /// Mirrors OnFolderRenamed with one int folder id.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnFolderRenamedEventHandler([System.Runtime.InteropServices.In()] int folderId);
    
    /// <summary>
    /// Mirrors OnFolderMoved with one int folder id.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnFolderMovedEventHandler([System.Runtime.InteropServices.In()] int folderId);
    
    /// <summary>
    /// Mirrors OnFolderUnreadChanged with one int folder id.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnFolderUnreadChangedEventHandler([System.Runtime.InteropServices.In()] int folderId);
    
    /// <summary>
    /// Keeps the folder id first and the new message id second, the same order as OnNewMessage at
    /// DispId 6. Both are int, so a swap compiles but reads the wrong values.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void IOEFolderManagerEvents_OnNewMessageEventHandler([System.Runtime.InteropServices.In()] int folderId, [System.Runtime.InteropServices.In()] int newMsgId);
    
    /// <summary>
    /// IOEMessage Interface
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("12BAF0B5-264C-464B-9D58-C83B3781DD4B")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FOleAutomation)]
    [System.Runtime.InteropServices.ComImport()]
    public interface IOEMessage {
        
        /// <summary>
        /// IOEMessage also has no InterfaceTypeAttribute, so it is dual and its members fill vtable
        /// slots in declaration order starting here. Every member, down to SaveAsFile, must keep
        /// its place.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetID();
        
        /// <summary>
        /// Reads back the folder id that SetFolderID writes on this same object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetFolderID();
        
        /// <summary>
        /// Returns a BSTR that the marshaler copies into a managed string and then frees. A null
        /// BSTR comes back as null, not as an empty string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetSubject();
        
        /// <summary>
        /// Marshaled the same way as GetSubject, including the null case.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetNormalSubject();
        
        /// <summary>
        /// Returns a BSTR copied into a managed string. Null stays null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDisplayTo();
        
        /// <summary>
        /// Marshaled like GetDisplayTo.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDisplayFrom();
        
        /// <summary>
        /// Returns the state as a raw int with no enum attached, so the meaning of each value is
        /// not defined in this interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetState();
        
        /// <summary>
        /// Writes the same raw int that GetState reads. No range check is made on the managed side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetState([System.Runtime.InteropServices.In()] int state);
        
        /// <summary>
        /// Returns an int result. A native failure is thrown as a COMException rather than
        /// returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int MarkAsRead();
        
        /// <summary>
        /// Counterpart of MarkAsRead, with the same return and failure handling.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int MarkAsUnread();
        
        /// <summary>
        /// The permanent argument is a plain 32-bit int, not a marshaled bool, so pass an integer
        /// value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Delete([System.Runtime.InteropServices.In()] int permanent);
        
        /// <summary>
        /// Returns a length as an int. Lengths that do not fit in 32 bits cannot be represented
        /// through this signature.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetSourceLength();
        
        /// <summary>
        /// Returns the full source in one BSTR, while GetSource reads a limited amount.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetAllSource();
        
        /// <summary>
        /// The limit is given in bytes, but the result arrives as a string of UTF-16 characters.
        /// Its Length need not equal the limit or the byte count read.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetSource([System.Runtime.InteropServices.In()] int maxBytesToRead);
        
        /// <summary>
        /// Returns header text as a BSTR copied into a managed string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetHeader();
        
        /// <summary>
        /// Returns an int length and is separate from the string call. Reading a length and then a
        /// string makes two native calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetHeaderLength();
        
        /// <summary>
        /// Returns all of the body text at once, while GetBody takes a byte limit.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetAllBody();
        
        /// <summary>
        /// The byte limit applies in the same way as in GetSource. Do not compare the returned
        /// string's Length with maxBytesToRead.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBody([System.Runtime.InteropServices.In()] int maxBytesToRead);
        
        /// <summary>
        /// Returns an int length beside GetBody and GetAllBody.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetBodyLength();
        
        /// <summary>
        /// Takes and returns nothing, so whatever it resets lives inside the message object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetContentReset();
        
        /// <summary>
        /// Returns an int, not a bool. The native value is passed through unchanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int HasNormalPriority();
        
        /// <summary>
        /// Returns an int in the same way as HasNormalPriority.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int HasLowPriority();
        
        /// <summary>
        /// Returns an int in the same way as the other priority checks.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int HasHighPriority();
        
        /// <summary>
        /// Returns an int rather than body text.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetHTMLBody();
        
        /// <summary>
        /// Returns an int in the same way as GetHTMLBody.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetPlainBody();
        
        /// <summary>
        /// Takes a previous body handle and a location value, and returns an int handle. That
        /// handle is what the later body calls accept as bodyHandle.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetBodyHandle([System.Runtime.InteropServices.In()] int prevBodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIBODYLOCATION bodyLoc);
        
        /// <summary>
        /// Handles are plain ints, and the managed side does not check them. A stale or made-up
        /// handle goes straight to the native method.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int InsertBody([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIBODYLOCATION bodyLoc);
        
        /// <summary>
        /// The flags argument is typed tagOEAPIBODYDELFLAGS and is passed by value as input only.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int DeleteBody([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIBODYDELFLAGS flags);
        
        /// <summary>
        /// Compares a body against a primary and a secondary content type given as two BSTRs. The
        /// result comes back as an int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsBodyContentType([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string priContentType, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secContentType);
        
        /// <summary>
        /// Each of these body getters takes only the handle and returns a BSTR that becomes a
        /// managed string, or null for a null BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodyPrimaryContentType([System.Runtime.InteropServices.In()] int bodyHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodySecondaryContentType([System.Runtime.InteropServices.In()] int bodyHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodyDisplayName([System.Runtime.InteropServices.In()] int bodyHandle);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodyText([System.Runtime.InteropServices.In()] int bodyHandle);
        
        /// <summary>
        /// Text, primary type and secondary type are all strings in that order, so a misordered
        /// call compiles. Each string is copied into its own BSTR for the call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SetBodyText([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string bodyText, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string priContentType, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secContentType);
        
        /// <summary>
        /// useDefaultName is a plain int, not a bool. The path string is passed as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SaveBodyToFile([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string path, [System.Runtime.InteropServices.In()] int useDefaultName);
        
        /// <summary>
        /// The argument order matches SetBodyText, with a file name in place of the text.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SetBodyFromFile([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string filename, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string priContentType, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secContentType);
        
        /// <summary>
        /// Returns an int rather than a bool for the given handle.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int IsBodyAttachment([System.Runtime.InteropServices.In()] int bodyHandle);
        
        /// <summary>
        /// Returns a string and fills propId through an out int. The GetNextBodyProp call that
        /// follows has no handle, so the body it walks is the one given here, on the same message
        /// object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetFirstBodyProp([System.Runtime.InteropServices.In()] int bodyHandle, out int propId);
        
        /// <summary>
        /// Takes no handle and no position, so it continues from the state left by the previous
        /// GetFirstBodyProp or GetNextBodyProp call on this object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetNextBodyProp(out int propId);
        
        /// <summary>
        /// The exist out value is returned beside the string. Read it, rather than judging whether
        /// the property is present from the string alone.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodyProp([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIMIMEPROPID propId, out int exist);
        
        /// <summary>
        /// Sets a property by id. SetBodyPropByName does the same by a string name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SetBodyProp([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIMIMEPROPID propId, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string propText);
        
        /// <summary>
        /// Both strings are BSTRs, name first and text second.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SetBodyPropByName([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string propName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string propText);
        
        /// <summary>
        /// Has the same out exist pattern as GetBodyProp, but looks the property up by name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetBodyPropByName([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string propName, out int exist);
        
        /// <summary>
        /// Removes a property by id from the given body. Failures are thrown, not returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int DeleteBodyProp([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] tagOEAPIMIMEPROPID propId);
        
        /// <summary>
        /// Removes a property by name, the counterpart of DeleteBodyPropByName's id-based form,
        /// DeleteBodyProp.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int DeleteBodyPropByName([System.Runtime.InteropServices.In()] int bodyHandle, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string propName);
        
        /// <summary>
        /// Takes a folder id and returns a new message object wrapped from the returned interface
        /// pointer. A null pointer becomes null.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        OEMessage Clone([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Returns an int. Errors come back as exceptions.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Commit();
        
        /// <summary>
        /// Returns an int result in the same way as Commit.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Send();
        
        /// <summary>
        /// Takes no arguments, so GetNextAttachment relies on position kept by this message object.
        /// Call GetFirstAttachment first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetFirstAttachment();
        
        /// <summary>
        /// Continues from the previous GetFirstAttachment or GetNextAttachment call on this same
        /// object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int GetNextAttachment();
        
        /// <summary>
        /// Takes a body handle and returns a BSTR, so it can be used with any handle from the body
        /// calls above.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetFilename([System.Runtime.InteropServices.In()] int bodyHandle);
        
        /// <summary>
        /// Takes only a file name as a BSTR and returns an int.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int AttachFile([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string filename);
        
        /// <summary>
        /// Writes the id that GetFolderID later returns on this object. No value is returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetFolderID([System.Runtime.InteropServices.In()] int folderId);
        
        /// <summary>
        /// Takes a file name as a BSTR. As with the other int-returning members, failures are
        /// thrown rather than returned.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SaveAsFile([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string filename);
    }
}
