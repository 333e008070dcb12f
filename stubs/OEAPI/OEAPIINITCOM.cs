// Stand-in for the Outlook Express API's init object (OEAPIINITCOM), a native COM server inside
// Outlook Express that can't be had here. The host's part fires init and shutdown through it.
using System;
using System.Collections.Generic;

namespace OEAPIINITCOM
{
    public delegate void IOEInitEvents_OnInitOEAPIEventHandler();

    public delegate void IOEInitEvents_OnShutdownOEAPIEventHandler();

    public class OEAPIInit
    {
        private static readonly List<OEAPIInit> created = new List<OEAPIInit>();

        public event IOEInitEvents_OnInitOEAPIEventHandler OnInitOEAPI;

        public event IOEInitEvents_OnShutdownOEAPIEventHandler OnShutdownOEAPI;

        public OEAPIInit()
        {
            created.Add(this);
        }

        /// <summary>
        /// The API is ready: every init object tells its subscribers.
        /// </summary>
        public static void FireInit()
        {
            foreach (OEAPIInit init in created.ToArray())
                OEAPI.ComBoundary.Raise(init.OnInitOEAPI);
        }

        /// <summary>
        /// The API shuts down: every subscriber is told, then the API's objects are gone.
        /// </summary>
        public static void FireShutdown()
        {
            foreach (OEAPIInit init in created.ToArray())
                OEAPI.ComBoundary.Raise(init.OnShutdownOEAPI);
            created.Clear();
            OEAPI.OEAPIObjClass.created.Clear();
        }
    }
}
