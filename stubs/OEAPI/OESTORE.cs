// Stand-in for the Outlook Express API's message store (OESTORE), a native COM server inside
// Outlook Express that can't be had here. It holds the Outbox in memory; the host's part puts
// messages into it and reads what was committed.
using System;
using System.Collections.Generic;

namespace OESTORE
{
    public enum tagOEAPIBODYLOCATION
    {
        OEAPIBODYLOCATION_ENVELOPE,
    }

    public class OEFolderManager
    {
        public OEFolder GetOutboxFolder()
        {
            return OEFolder.Outbox;
        }
    }

    public class OEFolder
    {
        public static readonly OEFolder Outbox = new OEFolder();

        private readonly Dictionary<int, OEMessage> messages = new Dictionary<int, OEMessage>();

        /// <summary>
        /// The host's part: stores a message with To and From headers, an HTML body or none (null)
        /// and a plain body, and returns its id.
        /// </summary>
        public int AddMessage(string to, string from, string htmlBody, string plainBody)
        {
            OEMessage message = new OEMessage();
            message.headers["To"] = to;
            message.headers["From"] = from;
            if (htmlBody != null)
                message.bodies[OEMessage.HTMLBody] = htmlBody;
            message.bodies[OEMessage.PlainBody] = plainBody;
            messages.Add(messages.Count + 1, message);
            return messages.Count;
        }

        /// <summary>
        /// Each call opens the stored message anew: what was changed and not committed is not seen.
        /// </summary>
        public OEMessage GetMessage(int msgId)
        {
            return messages[msgId].Open();
        }
    }

    public class OEMessage
    {
        internal const int Envelope = 1, HTMLBody = 2, PlainBody = 3;

        internal Dictionary<string, string> headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        internal Dictionary<int, string> bodies = new Dictionary<int, string>();
        private OEMessage stored;

        internal OEMessage Open()
        {
            return new OEMessage { stored = this, headers = headers, bodies = new Dictionary<int, string>(bodies) };
        }

        /// <summary>
        /// 0 when the message has no HTML body.
        /// </summary>
        public int GetHTMLBody()
        {
            return bodies.ContainsKey(HTMLBody) ? HTMLBody : 0;
        }

        public int GetPlainBody()
        {
            return bodies.ContainsKey(PlainBody) ? PlainBody : 0;
        }

        public int GetBodyHandle(int prevBodyHandle, tagOEAPIBODYLOCATION bodyLoc)
        {
            return bodyLoc == tagOEAPIBODYLOCATION.OEAPIBODYLOCATION_ENVELOPE ? Envelope : 0;
        }

        /// <summary>
        /// null for a body the message doesn't have.
        /// </summary>
        public string GetBodyText(int bodyHandle)
        {
            string text;
            bodies.TryGetValue(bodyHandle, out text);
            return text;
        }

        public int SetBodyText(int bodyHandle, string bodyText, string priContentType, string secContentType)
        {
            bodies[bodyHandle] = bodyText;
            return 1;
        }

        /// <summary>
        /// The envelope's headers; exist is 0 and the result null for a header it doesn't have.
        /// </summary>
        public string GetBodyPropByName(int bodyHandle, string propName, out int exist)
        {
            string value = null;
            exist = bodyHandle == Envelope && headers.TryGetValue(propName, out value) ? 1 : 0;
            return value;
        }

        /// <summary>
        /// Keeps the changed bodies in the stored message.
        /// </summary>
        public int Commit()
        {
            stored.bodies = new Dictionary<int, string>(bodies);
            return 1;
        }
    }
}
