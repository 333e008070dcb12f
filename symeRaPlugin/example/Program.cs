// Does the Outlook Express API's part for the plug-in, on the stand-in of that API: registers the
// plug-in, creates each registered ProgId, fires init, puts one message into the Outbox, fires
// OnNewMessageInOutbox, prints the message's stored bodies, fires shutdown and unregisters it.
using System;
using Microsoft.VisualBasic;
using Microsoft.Win32;

static class Program
{
    static int Main(string[] args)
    {
        if (args.Length != 4)
        {
            Console.Error.WriteLine("usage: OEAPIHost.exe TO FROM HTML PLAIN   (an empty HTML means no HTML body)");
            return 2;
        }
        symeRaPlugin.Main.RegisterFunction(typeof(symeRaPlugin.Main));
        printPlugins("after registration");
        using (RegistryKey plugins = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins"))
            foreach (string name in plugins.GetValueNames())
                Interaction.CreateObject((string)plugins.GetValue(name));

        OEAPIINITCOM.OEAPIInit.FireInit();
        int msgId = OESTORE.OEFolder.Outbox.AddMessage(args[0], args[1], args[2] == "" ? null : args[2], args[3]);
        OEAPI.OEAPIObjClass.FireNewMessageInOutbox(msgId);
        OESTORE.OEMessage stored = OESTORE.OEFolder.Outbox.GetMessage(msgId);
        Console.WriteLine("HTML body:  " + (stored.GetBodyText(stored.GetHTMLBody()) ?? "(none)"));
        Console.WriteLine("Plain body: " + stored.GetBodyText(stored.GetPlainBody()));
        OEAPIINITCOM.OEAPIInit.FireShutdown();

        symeRaPlugin.Main.UnregisterFunction(typeof(symeRaPlugin.Main));
        printPlugins("after unregistration");
        return 0;
    }

    static void printPlugins(string when)
    {
        string listed = "";
        using (RegistryKey plugins = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins"))
            foreach (string name in plugins.GetValueNames())
                listed += " " + name + " = " + plugins.GetValue(name);
        Console.WriteLine("Plug-ins " + when + ":" + (listed == "" ? " (none)" : listed));
    }
}
