/*
 * Adds one handler for each event through the init event provider and fires both events. It then
 * removes only the init handler and fires both events again.
 */
using OEAPIINITCOM;
using Xunit;

public class IOEInitEventsProviderTests
{
    [Fact]
    public void EachHandlerIsAdvisedOnTheEventsPointAndUnadvisedAlone()
    {
        ConnectionPoints points = new ConnectionPoints();
        IOEInitEvents_Event events = points.Provider<IOEInitEvents_Event>();
        int inits = 0, shutdowns = 0;
        IOEInitEvents_OnInitOEAPIEventHandler onInit = () => inits++;

        events.OnInitOEAPI += onInit;
        events.OnShutdownOEAPI += () => shutdowns++;
        points.Fire<IOEInitEvents>(sink => sink.OnInitOEAPI());
        points.Fire<IOEInitEvents>(sink => sink.OnShutdownOEAPI());

        Assert.Equal(typeof(IOEInitEvents).GUID, points.RequestedIID);
        Assert.Equal(1, inits);
        Assert.Equal(1, shutdowns);

        events.OnInitOEAPI -= onInit;
        points.Fire<IOEInitEvents>(sink => sink.OnInitOEAPI());
        points.Fire<IOEInitEvents>(sink => sink.OnShutdownOEAPI());

        // Removing onInit must leave the shutdown handler advised, so inits stays at 1 while
        // shutdowns reaches 2.
        Assert.Equal(1, inits);
        Assert.Equal(2, shutdowns);
    }
}
