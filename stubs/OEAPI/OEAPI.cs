// Stand-in for the Outlook Express API's main object (OEAPI), a native COM server inside Outlook
// Express that can't be had here. The host's part fires OnNewMessageInOutbox through it.
using System;
using System.Collections.Generic;
using System.Reflection;

namespace OEAPI
{
    public delegate void IOEAPIObjEvents_OnNewMessageInOutboxEventHandler(int msgId);

    public class OEAPIObjClass
    {
        internal static readonly List<OEAPIObjClass> created = new List<OEAPIObjClass>();
        private static int lastID;
        private readonly int id = ++lastID;

        public event IOEAPIObjEvents_OnNewMessageInOutboxEventHandler OnNewMessageInOutbox;

        public OEAPIObjClass()
        {
            created.Add(this);
        }

        public int GetID()
        {
            return id;
        }

        /// <summary>
        /// A message was put into the Outbox: every API object tells its subscribers.
        /// </summary>
        public static void FireNewMessageInOutbox(int msgId)
        {
            foreach (OEAPIObjClass api in created.ToArray())
                ComBoundary.Raise(api.OnNewMessageInOutbox, msgId);
        }
    }

    /// <summary>
    /// Like a COM call into a sink, each handler is called on its own, and what it throws is printed
    /// to stderr rather than reaching the host.
    /// </summary>
    internal static class ComBoundary
    {
        internal static void Raise(Delegate handlers, params object[] args)
        {
            if (handlers == null)
                return;
            foreach (Delegate handler in handlers.GetInvocationList())
            {
                try
                {
                    handler.DynamicInvoke(args);
                }
                catch (TargetInvocationException e)
                {
                    Console.Error.WriteLine("handler threw " + e.InnerException.GetType() + ": " + e.InnerException.Message);
                }
            }
        }
    }
}
