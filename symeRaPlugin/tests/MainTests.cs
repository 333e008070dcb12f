using Microsoft.Win32;
using Xunit;

public class MainTests
{
    /// <summary>
    /// Does the API's part for one message: creates the plug-in, fires init, puts the message into
    /// the Outbox, fires OnNewMessageInOutbox and shutdown, and opens the stored message.
    /// </summary>
    private static OESTORE.OEMessage sendThroughOutbox(string to, string from, string html, string plain)
    {
        new symeRaPlugin.Main();
        OEAPIINITCOM.OEAPIInit.FireInit();
        int msgId = OESTORE.OEFolder.Outbox.AddMessage(to, from, html, plain);
        OEAPI.OEAPIObjClass.FireNewMessageInOutbox(msgId);
        OEAPIINITCOM.OEAPIInit.FireShutdown();
        // Opens the stored copy, so only what the plug-in committed is seen, not its uncommitted
        // changes.
        return OESTORE.OEFolder.Outbox.GetMessage(msgId);
    }

    /// <summary>
    /// The expected tag; from and to are the addresses without display names, and format is "html"
    /// or "text".
    /// </summary>
    private static string tag(string from, string to, string body, string format)
    {
        return new rewardTagGenerator.clsGenerator().generaterewardTag(from, to, body, format, "2");
    }

    [Fact]
    public void HtmlMessageGetsTheTagRightAfterItsHtml()
    {
        OESTORE.OEMessage stored = sendThroughOutbox("Bob Smith <bob@example.com>", "Alice <alice@example.com>", "<p>Hi</p>", "Hi");

        Assert.Equal("<p>Hi</p>" + tag("alice@example.com", "bob@example.com", "<p>Hi</p>", "html"), stored.GetBodyText(stored.GetHTMLBody()));
        Assert.Equal("Hi", stored.GetBodyText(stored.GetPlainBody()));
    }

    [Fact]
    public void PlainMessageGetsTheTagAfterABlankLine()
    {
        OESTORE.OEMessage stored = sendThroughOutbox("Bob Smith <bob@example.com>", "alice@example.com", null, "Hi");

        Assert.Equal("Hi\n\n" + tag("alice@example.com", "bob@example.com", "Hi", "text"), stored.GetBodyText(stored.GetPlainBody()));
        // With no HTML body added, the plug-in must not have created one: GetHTMLBody gives 0.
        Assert.Equal(0, stored.GetHTMLBody());
    }

    [Fact]
    public void AddressesWithLongTopLevelDomainsReachTheTag()
    {
        OESTORE.OEMessage stored = sendThroughOutbox("Bob <bob@example.museum>", "Alice <alice@example.travel>", null, "Hi");

        Assert.Equal("Hi\n\n" + tag("alice@example.travel", "bob@example.museum", "Hi", "text"), stored.GetBodyText(stored.GetPlainBody()));
    }

    [Fact]
    public void WithDebugSetTheMessageIsStillTagged()
    {
        using (RegistryKey settings = Registry.CurrentUser.CreateSubKey("Software\\symeRa"))
            settings.SetValue("Debug", "1");
        try
        {
            OESTORE.OEMessage stored = sendThroughOutbox("Bob <bob@example.com>", "Alice <alice@example.com>", null, "Hi");

            Assert.Equal("Hi\n\n" + tag("alice@example.com", "bob@example.com", "Hi", "text"), stored.GetBodyText(stored.GetPlainBody()));
        }
        finally
        {
            // Removes the Debug value even when the assertion fails, so other tests run without
            // it.
            using (RegistryKey settings = Registry.CurrentUser.CreateSubKey("Software\\symeRa"))
                settings.DeleteValue("Debug");
        }
    }

    [Fact]
    public void RegistrationListsThePluginAndUnregistrationRemovesIt()
    {
        symeRaPlugin.Main.RegisterFunction(typeof(symeRaPlugin.Main));
        using (RegistryKey plugins = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins"))
            Assert.Equal("symeRaPlugin.Main", plugins.GetValue("symeRaPlugin"));

        symeRaPlugin.Main.UnregisterFunction(typeof(symeRaPlugin.Main));
        // A second unregistration must not throw, and the value stays absent.
        symeRaPlugin.Main.UnregisterFunction(typeof(symeRaPlugin.Main));
        using (RegistryKey plugins = Registry.CurrentUser.OpenSubKey("Software\\Nektra\\OEAPI\\Plugins"))
            Assert.Null(plugins.GetValue("symeRaPlugin"));
    }
}
