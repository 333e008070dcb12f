/*
 * Registers itself under the current user's OEAPI plug-ins key, waits for the API's init event,
 * then rewrites each message that arrives in the Outbox. For each message it reads the HTML body,
 * or the plain body when there is no HTML. It takes bare addresses from the envelope's To and
 * From, asks a generator for tag text, appends that text and commits. The init callback must run
 * before any Outbox event, because it creates the folder manager the handler uses.
 */
using System;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

using OEAPI;
using Microsoft.Win32;

namespace symeRaPlugin
{
    [ComVisible(true), Guid("61BCEEAE-CAAE-4dec-853A-9DCDA90EE235")]
    public class Main
    {
        /// <summary>
        /// Held in a field so the init and shutdown subscriptions live as long as the plug-in.
        /// </summary>
        private OEAPIINITCOM.OEAPIInit oeInit;
        private OEAPIObjClass myOEAPI;
        private OESTORE.OEFolderManager myFolderManager;

        int OEAPIid;

        /// <summary>
        /// The API creates the plug-in by its ProgId; its init and shutdown reach the plug-in here.
        /// </summary>
        public Main()
        {
            oeInit = new OEAPIINITCOM.OEAPIInit();
            oeInit.OnInitOEAPI += OnInitOEAPI;
            oeInit.OnShutdownOEAPI += OnShutdownOEAPI;
        }

        /// <summary>
        /// method that connects to the API once it is ready, and listens for new Outbox messages
        /// </summary>
        private void OnInitOEAPI()
        {
            myOEAPI = new OEAPIObjClass();
            OEAPIid = myOEAPI.GetID();
            myFolderManager = new OESTORE.OEFolderManager();
            // Subscribing last means each handler call finds myFolderManager already set.
            myOEAPI.OnNewMessageInOutbox += OnOutbox;
        }

        [DllImport("kernel32.dll")]
        private static extern void OutputDebugString(string str);

        #region debug

        public static void writeDebug(string strMessage)
        {
            // When the key is absent, nothing is logged.
            RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\SymeRa", true);
            if(key != null){
                //do debugging
                if(key.GetValue("Debug") != null){
                    OutputDebugString(strMessage);
                }
                key.Close();
            }
        }

        #endregion

        #region Plugin Registration

        /// <summary>
        /// method responsible for registering the plugin in the registry
        /// </summary>
        /// <param name="t">COM plugin type </param>
        [ComRegisterFunction()]
        public static void RegisterFunction(Type t)
        {
            writeDebug("REGISTER");
            RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins", true);

            // Creates the key when the API has no plug-ins list yet, so registration also works on
            // a fresh profile.
            if (key == null)
            {
                key = Registry.CurrentUser.CreateSubKey("Software\\Nektra\\OEAPI\\Plugins");
            }
            // The value name identifies the plug-in, and its data is the ProgId the API uses to
            // create Main.
            key.SetValue("symeRaPlugin","symeRaPlugin.Main");
            key.Close();
        }

        /// <summary>
        /// method response for unregistering the plugin
        /// </summary>
        /// <param name="t">COM plugin type </param>
        [ComUnregisterFunction()]
        public static void UnregisterFunction(Type t)
        {
            try
            {
                writeDebug("UNREGISTER");

                // A missing key leaves key null. The resulting exception, like a missing value, is
                // swallowed by the empty catch, so unregistration never throws.
                RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins", true);
                key.DeleteValue("symeRaPlugin");
            }
            catch
            {
 
            }
        }

        /// <summary>
        /// does plugin work
        /// </summary>
        private void OnOutbox(int msgId)
        {

            OESTORE.OEMessage myMessage;
            int bodyHandle;
            string strTagText, strBody;
            string strNewTo, strNewFrom;
            int exist;
            int propHandle;
            
            rewardTagGenerator.clsGenerator rewardTagCreator = new rewardTagGenerator.clsGenerator();

            OESTORE.OEFolder outboxFolder = myFolderManager.GetOutboxFolder();


            myMessage = outboxFolder.GetMessage(msgId);

            // The handle is kept for SetBodyText, so the tag is written back into the same body
            // part.
            bodyHandle = myMessage.GetHTMLBody();
            string strHTML = myMessage.GetBodyText(bodyHandle);
            writeDebug("HTMLBODYSTRING: " + strHTML);

            //get the envelope 
            propHandle = myMessage.GetBodyHandle(0, OESTORE.tagOEAPIBODYLOCATION.OEAPIBODYLOCATION_ENVELOPE);
            //extract the email addresses
            strNewTo = extractEmailAddress(myMessage.GetBodyPropByName(propHandle, "To", out exist));
            writeDebug("NEWTO: " + strNewTo);
            // The exist flag is not checked. A null header value makes extractEmailAddress return
            // "".
            strNewFrom = extractEmailAddress(myMessage.GetBodyPropByName(propHandle, "From", out exist));
            writeDebug("NEWFROM: " + strNewFrom);

            // Only a null HTML text selects the plain-text path; an empty string still takes the
            // HTML path.
            if (strHTML != null)
            {
                writeDebug("USINGHTML: " + strHTML);
                strTagText = rewardTagCreator.generaterewardTag(strNewFrom, strNewTo, strHTML, "html", "2");
                myMessage.SetBodyText(bodyHandle, strHTML + strTagText, "", "");
            }
            else
            {
                //get plain text format body
                bodyHandle = myMessage.GetPlainBody();
                strBody = myMessage.GetBodyText(bodyHandle);
                strTagText = rewardTagCreator.generaterewardTag(strNewFrom, strNewTo, strBody, "text", "2");
                // Two newlines put the tag in its own paragraph after the plain text.
                myMessage.SetBodyText(bodyHandle, strBody + "\n\n" + strTagText, "", "" );
                writeDebug("USINGPLAINTEXT: " + strBody);
            }

            // Re-reads the plain body before Commit, only for the debug log.
            bodyHandle = myMessage.GetPlainBody();
            strBody = myMessage.GetBodyText(bodyHandle);
            writeDebug("TEXT BODY: " + strBody);
            
            myMessage.Commit();

            // Releases the message's COM reference right after Commit instead of leaving it to the
            // garbage collector.
            Marshal.ReleaseComObject(myMessage);
        }

        /// <summary>
        /// method to release open connection to API
        /// </summary>
        private void OnShutdownOEAPI()
        {
            writeDebug("Shutdown");
            myOEAPI = null;
            myFolderManager = null;
            // Collecting and waiting twice lets objects freed by finalizers in the first pass be
            // collected in the second, so COM wrappers let go of the API's objects at shutdown.
            GC.Collect();
            GC.WaitForPendingFinalizers();
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        private string extractEmailAddress(string strEmailString)
        {
            try
            {
                // IgnorePatternWhitespace drops the pattern's leading space, so a match can start
                // anywhere. The angle brackets are optional and group 1 holds only the address, so
                // a display name followed by a bracketed address yields just the address. With no
                // match the result is empty.
                return Regex.Match(strEmailString, " \\<?\\b([A-Z0-9._%+-]+@[A-Z0-9.-]+\\.[A-Z]{2,}\\b)\\>?", RegexOptions.IgnoreCase | RegexOptions.IgnorePatternWhitespace).Groups[1].Value;
            }
            catch
            {
                // Reached on null input, since Regex.Match throws on null.
                return "";
            }                                   
         }
         #endregion
    }
}
