/*
 * Declares the COM contract for mail-store folders: the IOEFolder interface, which hands out
 * folder and message objects and returns int results, and two event interfaces whose calls arrive
 * through sink helper classes. Each sink helper forwards an incoming event to a delegate field, or
 * drops it when that field is null. Both sink helpers also carry a cookie field that starts at
 * zero, and nothing in this file sets it to anything else. Marker interfaces, a creatable class
 * and enums complete the types that other code uses to reach the native store.
 */
namespace OESTORE
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// With no InterfaceType attribute, the interop layer treats this ComImport interface as dual,
    /// so calls bind by vtable slot in declaration order. Reordering, inserting or removing a
    /// member shifts every later slot and makes calls land on the wrong native method.
    /// </summary>
    [ComImport, Guid("12BAF0A1-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FOleAutomation)]
    public interface IOEFolder
    {
        int GetID();
        
        /// <summary>
        /// Each interface return is marshalled as a COM pointer and exposed as OEFolder or
        /// OEMessage, which are the marker interfaces declared later in this file.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        OEFolder GetFirstChild();
        
        [return: MarshalAs(UnmanagedType.Interface)]
        OEFolder GetNextChild();
        
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMessage GetFirstMessage();
        
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMessage GetNextMessage();
        
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMessage GetMessage([In] int msgId);
        
        /// <summary>
        /// The source string travels as a BSTR; status is optional in C#, so a caller that leaves
        /// it out passes 0.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        OEMessage CreateMessage([MarshalAs(UnmanagedType.BStr)] [In] string msgSource, [In] int status = 0);
        
        /// <summary>
        /// Flags such as permanent are plain ints rather than bool, so the caller chooses the exact
        /// value the native side receives.
        /// </summary>
        int DeleteMessage([In] int msgId, [In] int permanent);
        
        [return: MarshalAs(UnmanagedType.BStr)]
        string Name();
        
        int IsNull();
        
        int MarkAsRead([In] int msgId);
        
        int MarkAsUnread([In] int msgId);
        
        int IsInbox();
        
        int IsOutbox();
        
        int IsSent();
        
        int IsDeleted();
        
        int IsDraft();
        
        int Rename([MarshalAs(UnmanagedType.BStr)] [In] string newName);
        
        int Move([In] int newParentId);
        
        int Delete();
        
        int CreateFolder([MarshalAs(UnmanagedType.BStr)] [In] string Name);
        
        int GetSubFolderCount();
        
        int GetUnreadCount();
        
        int GetMessageCount();
    }

    /// <summary>
    /// This interface is dispatch-only, so events are matched by DispId rather than by member
    /// order; ids 1 to 4 must stay equal to the ids the source fires.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("12BAF0A2-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface IOEFolderEvents
    {
        [DispId(1)]
        void OnNewMessage([In] int msgId);
        
        [DispId(2)]
        void OnMessageDeleted([In] int msgId);
        
        [DispId(3)]
        void OnDeletion();
        
        [DispId(4)]
        void OnMessageUnreadChange([In] int msgId, [In] int unread);
    }

    /// <summary>
    /// ClassInterfaceType.None exposes only IOEFolderEvents to COM, so the public delegate fields
    /// are reachable from .NET code alone.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEFolderEvents_SinkHelper : IOEFolderEvents
    {
        public IOEFolderEvents_OnMessageUnreadChangeEventHandler m_OnMessageUnreadChangeDelegate;
        
        public IOEFolderEvents_OnDeletionEventHandler m_OnDeletionDelegate;
        
        public IOEFolderEvents_OnMessageDeletedEventHandler m_OnMessageDeletedDelegate;
        
        public IOEFolderEvents_OnNewMessageEventHandler m_OnNewMessageDelegate;
        
        /// <summary>
        /// Starts at zero, and no member of this class reads it or changes it.
        /// </summary>
        public int m_dwCookie;
        
        public void OnMessageUnreadChange(int msgId, int unread)
        {
            // When no handler is set, the event is ignored, so an unset delegate never throws back
            // into the COM caller.
            if ((this.m_OnMessageUnreadChangeDelegate != null))
            {
                this.m_OnMessageUnreadChangeDelegate(msgId, unread);
            }
        }
        
        public void OnDeletion()
        {
            if ((this.m_OnDeletionDelegate != null))
            {
                this.m_OnDeletionDelegate();
            }
        }
        
        public void OnMessageDeleted(int msgId)
        {
            if ((this.m_OnMessageDeletedDelegate != null))
            {
                this.m_OnMessageDeletedDelegate(msgId);
            }
        }
        
        public void OnNewMessage(int msgId)
        {
            if ((this.m_OnNewMessageDelegate != null))
            {
                this.m_OnNewMessageDelegate(msgId);
            }
        }
        
        /// <summary>
        /// Being internal, only code in this assembly can create a sink; every field is reset
        /// explicitly, even though these values match the defaults.
        /// </summary>
        internal IOEFolderEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnMessageUnreadChangeDelegate = null;
            this.m_OnDeletionDelegate = null;
            this.m_OnMessageDeletedDelegate = null;
            this.m_OnNewMessageDelegate = null;
        }
    }

    /// <summary>
    /// Follows the same forwarding pattern as the folder sink, but for six manager-level events;
    /// only OnNewMessage carries a message id as well as the folder id.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEFolderManagerEvents_SinkHelper : IOEFolderManagerEvents
    {
        public IOEFolderManagerEvents_OnNewMessageEventHandler m_OnNewMessageDelegate;
        
        public IOEFolderManagerEvents_OnFolderUnreadChangedEventHandler m_OnFolderUnreadChangedDelegate;
        
        public IOEFolderManagerEvents_OnFolderMovedEventHandler m_OnFolderMovedDelegate;
        
        public IOEFolderManagerEvents_OnFolderRenamedEventHandler m_OnFolderRenamedDelegate;
        
        public IOEFolderManagerEvents_OnFolderDeletedEventHandler m_OnFolderDeletedDelegate;
        
        public IOEFolderManagerEvents_OnFolderCreatedEventHandler m_OnFolderCreatedDelegate;
        
        public int m_dwCookie;
        
        public void OnNewMessage(int folderId, int newMsgId)
        {
            // The same null-check rule applies to each handler below: an unassigned delegate makes
            // that event a no-op.
            if ((this.m_OnNewMessageDelegate != null))
            {
                this.m_OnNewMessageDelegate(folderId, newMsgId);
            }
        }
        
        public void OnFolderUnreadChanged(int folderId)
        {
            if ((this.m_OnFolderUnreadChangedDelegate != null))
            {
                this.m_OnFolderUnreadChangedDelegate(folderId);
            }
        }
        
        public void OnFolderMoved(int folderId)
        {
            if ((this.m_OnFolderMovedDelegate != null))
            {
                this.m_OnFolderMovedDelegate(folderId);
            }
        }
        
        public void OnFolderRenamed(int folderId)
        {
            if ((this.m_OnFolderRenamedDelegate != null))
            {
                this.m_OnFolderRenamedDelegate(folderId);
            }
        }
        
        public void OnFolderDeleted(int folderId)
        {
            if ((this.m_OnFolderDeletedDelegate != null))
            {
                this.m_OnFolderDeletedDelegate(folderId);
            }
        }
        
        public void OnFolderCreated(int folderId)
        {
            if ((this.m_OnFolderCreatedDelegate != null))
            {
                this.m_OnFolderCreatedDelegate(folderId);
            }
        }
        
        internal IOEFolderManagerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnNewMessageDelegate = null;
            this.m_OnFolderUnreadChangedDelegate = null;
            this.m_OnFolderMovedDelegate = null;
            this.m_OnFolderRenamedDelegate = null;
            this.m_OnFolderDeletedDelegate = null;
            this.m_OnFolderCreatedDelegate = null;
        }
    }

    /// <summary>
    /// Shares IOEFolder's Guid and adds no members, so it is the same COM interface under the name
    /// that IOEFolder's methods return.
    /// </summary>
    [ComImport, Guid("12BAF0A1-264C-464B-9D58-C83B3781DD4B")]
    public interface OEFolder : IOEFolder
    {
    }

    /// <summary>
    /// Like OEFolder, this adds nothing and only gives IOEMessage the name used in return types.
    /// </summary>
    [ComImport, Guid("12BAF0B5-264C-464B-9D58-C83B3781DD4B")]
    public interface OEMessage : IOEMessage
    {
    }

    /// <summary>
    /// The CoClass attribute lets C# code write new OEFolderManager(), which creates
    /// OEFolderManagerClass and casts it to this interface.
    /// </summary>
    [ComImport, Guid("12BAF0C9-264C-464B-9D58-C83B3781DD4B"), CoClass(typeof(OEFolderManagerClass))]
    public interface OEFolderManager : IOEFolderManager
    {
    }

    /// <summary>
    /// The class ID is not in these files: it is taken as the interface's Guid plus one in the first
    /// group, as OEAPIInitClass and OEAPIObjClass follow theirs. The object answers for OEFolderManager
    /// through QueryInterface when new casts it.
    /// </summary>
    [ComImport, Guid("12BAF0CA-264C-464B-9D58-C83B3781DD4B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class OEFolderManagerClass
    {
    }

    /// <summary>
    /// The native values are not in these files; the envelope is taken as the first location.
    /// </summary>
    public enum tagOEAPIBODYLOCATION
    {
        OEAPIBODYLOCATION_ENVELOPE = 0,
    }

    /// <summary>
    /// An enum with no members still has a default value of 0 and can hold any int through a cast,
    /// so callers must supply raw native values.
    /// </summary>
    public enum tagOEAPIBODYDELFLAGS
    {
    }

    /// <summary>
    /// Likewise empty: property ids reach native code only as values cast from int.
    /// </summary>
    public enum tagOEAPIMIMEPROPID
    {
    }
}
