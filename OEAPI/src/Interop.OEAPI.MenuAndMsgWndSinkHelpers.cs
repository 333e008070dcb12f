/*
 * Three sealed classes receive event calls for menu items, message windows and menus. Each
 * implements one event interface and forwards every call to the matching public delegate field
 * when that field is set. Calls whose delegate is null are dropped without effect, so a helper
 * with no handlers attached does nothing. Each helper also carries an integer cookie field that
 * starts at zero and is not otherwise read or written here.
 */
namespace OEAPI
{
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    /// <summary>
    /// ClassInterfaceType.None exposes no generated class interface to COM, so callers reach this
    /// object only through the event interface it implements.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IOEMenuItemEvents_SinkHelper : IOEMenuItemEvents
    {
        
        public IOEMenuItemEvents_OnMsgWndClickEventHandler m_OnMsgWndClickDelegate;

        public IOEMenuItemEvents_OnClickEventHandler m_OnClickDelegate;

        public int m_dwCookie;

        public void OnMsgWndClick(int msgWndId)
        {
            // The null check keeps an unset handler from throwing NullReferenceException, which
            // interop would report back to the caller as a failed call.
            if ((this.m_OnMsgWndClickDelegate != null))
            {
                this.m_OnMsgWndClickDelegate(msgWndId);
            }
        }

        public void OnClick()
        {
            if ((this.m_OnClickDelegate != null))
            {
                this.m_OnClickDelegate();
            }
        }

        /// <summary>
        /// The constructor is internal, so only code in this assembly can create helpers. The
        /// explicit zero and null assignments match the field defaults.
        /// </summary>
        internal IOEMenuItemEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnMsgWndClickDelegate = null;
            this.m_OnClickDelegate = null;
        }
    }
    
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IOEMsgWndEvents_SinkHelper : IOEMsgWndEvents
    {
        
        public IOEMsgWndEvents_OnCloseEventHandler m_OnCloseDelegate;

        public IOEMsgWndEvents_OnMenuItemClickedEventHandler m_OnMenuItemClickedDelegate;

        public IOEMsgWndEvents_OnToolbarButtonClickedEventHandler m_OnToolbarButtonClickedDelegate;

        public int m_dwCookie;

        /// <summary>
        /// isMainWindow stays an int and is passed through unchanged, not converted to bool.
        /// </summary>
        public void OnClose(int isMainWindow)
        {
            if ((this.m_OnCloseDelegate != null))
            {
                this.m_OnCloseDelegate(isMainWindow);
            }
        }

        public void OnMenuItemClicked(int menuIndex, int menuItemId)
        {
            if ((this.m_OnMenuItemClickedDelegate != null))
            {
                this.m_OnMenuItemClickedDelegate(menuIndex, menuItemId);
            }
        }

        public void OnToolbarButtonClicked(int toolbarId, int buttonId)
        {
            if ((this.m_OnToolbarButtonClickedDelegate != null))
            {
                this.m_OnToolbarButtonClickedDelegate(toolbarId, buttonId);
            }
        }

        internal IOEMsgWndEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnCloseDelegate = null;
            this.m_OnMenuItemClickedDelegate = null;
            this.m_OnToolbarButtonClickedDelegate = null;
        }
    }
    
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IOEMenuEvents_SinkHelper : IOEMenuEvents
    {
        
        public IOEMenuEvents_OnMsgWndItemClickedEventHandler m_OnMsgWndItemClickedDelegate;

        public IOEMenuEvents_OnItemClickedEventHandler m_OnItemClickedDelegate;

        public int m_dwCookie;

        /// <summary>
        /// Both ids are int and reach the delegate in the order they arrive, so swapping them in
        /// either signature would misroute them without a compile error.
        /// </summary>
        public void OnMsgWndItemClicked(int itemId, int msgWndId)
        {
            if ((this.m_OnMsgWndItemClickedDelegate != null))
            {
                this.m_OnMsgWndItemClickedDelegate(itemId, msgWndId);
            }
        }

        public void OnItemClicked(int itemId)
        {
            if ((this.m_OnItemClickedDelegate != null))
            {
                this.m_OnItemClickedDelegate(itemId);
            }
        }

        /// <summary>
        /// The helper starts with no handlers, so any event that arrives before a delegate is
        /// assigned is ignored.
        /// </summary>
        internal IOEMenuEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnMsgWndItemClickedDelegate = null;
            this.m_OnItemClickedDelegate = null;
        }
    }
}
