/*
 * Two COM event sinks forward callbacks from the IOEButtonEvents and IOEAPIObjEvents interfaces to
 * .NET delegates held in public fields. Each event method checks its own delegate and, if one is
 * set, calls it with the same arguments in the same order; with no delegate set, the event is
 * dropped. The handler runs synchronously on the thread that raised the event, so anything it
 * throws goes back to that caller. Code in the same assembly creates the sinks, since the
 * constructors are internal, and assigns the delegate and cookie fields from outside.
 */
namespace OEAPI
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None stops a class interface from being generated, so COM reaches this
    /// object only through IOEButtonEvents.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEButtonEvents_SinkHelper : IOEButtonEvents
    {
        /// <summary>
        /// Each delegate field serves one event method; assigning a new delegate replaces the old
        /// handler, and null silences that event.
        /// </summary>
        public IOEButtonEvents_OnMsgWndClickEventHandler m_OnMsgWndClickDelegate;
        public IOEButtonEvents_OnClickEventHandler m_OnClickDelegate;
        /// <summary>
        /// The constructor sets this to 0 and no method here reads or changes it; any other value
        /// is written by code outside this class.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// msgWndId is passed on unchanged; with no handler the call simply returns.
        /// </summary>
        public void OnMsgWndClick(int msgWndId)
        {
            if (this.m_OnMsgWndClickDelegate != null)
            {
                this.m_OnMsgWndClickDelegate(msgWndId);
            }
        }

        /// <summary>
        /// Takes no arguments, so the handler only learns that a click happened.
        /// </summary>
        public void OnClick()
        {
            if (this.m_OnClickDelegate != null)
            {
                this.m_OnClickDelegate();
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly can build a sink; it starts with every handler
        /// null and the cookie at 0.
        /// </summary>
        internal IOEButtonEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnMsgWndClickDelegate = null;
            this.m_OnClickDelegate = null;
        }
    }

    /// <summary>
    /// As with the button sink, COM sees this object only through IOEAPIObjEvents.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IOEAPIObjEvents_SinkHelper : IOEAPIObjEvents
    {
        /// <summary>
        /// Fourteen delegate fields follow, one per event method below; each is independent, so a
        /// subscriber sets only the events it needs.
        /// </summary>
        public IOEAPIObjEvents_OnMsgWndMenuItemClickedEventHandler m_OnMsgWndMenuItemClickedDelegate;
        public IOEAPIObjEvents_OnDatabaseChangeEventHandler m_OnDatabaseChangeDelegate;
        public IOEAPIObjEvents_OnMsgWndClosedEventHandler m_OnMsgWndClosedDelegate;
        public IOEAPIObjEvents_OnNewMsgWndEventHandler m_OnNewMsgWndDelegate;
        public IOEAPIObjEvents_OnSendButtonMsgWndClickedEventHandler m_OnSendButtonMsgWndClickedDelegate;
        public IOEAPIObjEvents_OnToolbarButtonMsgWndClickedEventHandler m_OnToolbarButtonMsgWndClickedDelegate;
        public IOEAPIObjEvents_OnNewMessageInOutboxEventHandler m_OnNewMessageInOutboxDelegate;
        public IOEAPIObjEvents_OnMessageDownloadFinishedEventHandler m_OnMessageDownloadFinishedDelegate;
        public IOEAPIObjEvents_OnMessageDownloadStartedEventHandler m_OnMessageDownloadStartedDelegate;
        public IOEAPIObjEvents_OnCurrentMessageChangedEventHandler m_OnCurrentMessageChangedDelegate;
        public IOEAPIObjEvents_OnMessageSelectionChangedEventHandler m_OnMessageSelectionChangedDelegate;
        public IOEAPIObjEvents_OnFolderSelectionChangedEventHandler m_OnFolderSelectionChangedDelegate;
        public IOEAPIObjEvents_OnMenuItemClickedEventHandler m_OnMenuItemClickedDelegate;
        public IOEAPIObjEvents_OnToolbarButtonClickedEventHandler m_OnToolbarButtonClickedDelegate;
        /// <summary>
        /// Starts at 0 in the constructor and is not touched by any method in this class.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Arguments keep their order: a call with 2, 105, 9 reaches the handler as menuIndex 2,
        /// menuItemId 105, msgWndId 9.
        /// </summary>
        public void OnMsgWndMenuItemClicked(int menuIndex, int menuItemId, int msgWndId)
        {
            if (this.m_OnMsgWndMenuItemClickedDelegate != null)
            {
                this.m_OnMsgWndMenuItemClickedDelegate(menuIndex, menuItemId, msgWndId);
            }
        }

        /// <summary>
        /// The transaction kind dt is passed through as received, with no check on its value.
        /// </summary>
        public void OnDatabaseChange(tagOE_DATABASE_TRANSACTION dt, int folderId, int objId, int newParentId)
        {
            if (this.m_OnDatabaseChangeDelegate != null)
            {
                this.m_OnDatabaseChangeDelegate(dt, folderId, objId, newParentId);
            }
        }

        /// <summary>
        /// isMainWindow stays an int with no conversion to bool, so the handler decides how to read
        /// a nonzero value.
        /// </summary>
        public void OnMsgWndClosed(int msgWndId, int isMainWindow)
        {
            if (this.m_OnMsgWndClosedDelegate != null)
            {
                this.m_OnMsgWndClosedDelegate(msgWndId, isMainWindow);
            }
        }

        public void OnNewMsgWnd(int msgWndId)
        {
            if (this.m_OnNewMsgWndDelegate != null)
            {
                this.m_OnNewMsgWndDelegate(msgWndId);
            }
        }

        public void OnSendButtonMsgWndClicked(int msgWndId)
        {
            if (this.m_OnSendButtonMsgWndClickedDelegate != null)
            {
                this.m_OnSendButtonMsgWndClickedDelegate(msgWndId);
            }
        }

        public void OnToolbarButtonMsgWndClicked(int toolbarId, int buttonId, int msgWndId)
        {
            if (this.m_OnToolbarButtonMsgWndClickedDelegate != null)
            {
                this.m_OnToolbarButtonMsgWndClickedDelegate(toolbarId, buttonId, msgWndId);
            }
        }

        public void OnNewMessageInOutbox(int msgId)
        {
            if (this.m_OnNewMessageInOutboxDelegate != null)
            {
                this.m_OnNewMessageInOutboxDelegate(msgId);
            }
        }

        /// <summary>
        /// Carries no data; the handler gets only the signal that the download has finished.
        /// </summary>
        public void OnMessageDownloadFinished()
        {
            if (this.m_OnMessageDownloadFinishedDelegate != null)
            {
                this.m_OnMessageDownloadFinishedDelegate();
            }
        }

        /// <summary>
        /// Like the finished event, this passes no arguments to its handler.
        /// </summary>
        public void OnMessageDownloadStarted()
        {
            if (this.m_OnMessageDownloadStartedDelegate != null)
            {
                this.m_OnMessageDownloadStartedDelegate();
            }
        }

        public void OnCurrentMessageChanged(int msgId)
        {
            if (this.m_OnCurrentMessageChangedDelegate != null)
            {
                this.m_OnCurrentMessageChangedDelegate(msgId);
            }
        }

        /// <summary>
        /// Reports only that the selection changed, not which messages are now selected.
        /// </summary>
        public void OnMessageSelectionChanged()
        {
            if (this.m_OnMessageSelectionChangedDelegate != null)
            {
                this.m_OnMessageSelectionChangedDelegate();
            }
        }

        public void OnFolderSelectionChanged(int folderId)
        {
            if (this.m_OnFolderSelectionChangedDelegate != null)
            {
                this.m_OnFolderSelectionChangedDelegate(folderId);
            }
        }

        public void OnMenuItemClicked(int menuIndex, int menuItemId)
        {
            if (this.m_OnMenuItemClickedDelegate != null)
            {
                this.m_OnMenuItemClickedDelegate(menuIndex, menuItemId);
            }
        }

        /// <summary>
        /// OnToolbarButtonClicked(3, 7) calls the handler with toolbarId 3 and buttonId 7.
        /// </summary>
        public void OnToolbarButtonClicked(int toolbarId, int buttonId)
        {
            if (this.m_OnToolbarButtonClickedDelegate != null)
            {
                this.m_OnToolbarButtonClickedDelegate(toolbarId, buttonId);
            }
        }

        /// <summary>
        /// These assignments repeat the default field values, leaving a new sink with every handler
        /// null and the cookie at 0.
        /// </summary>
        internal IOEAPIObjEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnMsgWndMenuItemClickedDelegate = null;
            this.m_OnDatabaseChangeDelegate = null;
            this.m_OnMsgWndClosedDelegate = null;
            this.m_OnNewMsgWndDelegate = null;
            this.m_OnSendButtonMsgWndClickedDelegate = null;
            this.m_OnToolbarButtonMsgWndClickedDelegate = null;
            this.m_OnNewMessageInOutboxDelegate = null;
            this.m_OnMessageDownloadFinishedDelegate = null;
            this.m_OnMessageDownloadStartedDelegate = null;
            this.m_OnCurrentMessageChangedDelegate = null;
            this.m_OnMessageSelectionChangedDelegate = null;
            this.m_OnFolderSelectionChangedDelegate = null;
            this.m_OnMenuItemClickedDelegate = null;
            this.m_OnToolbarButtonClickedDelegate = null;
        }
    }
}
