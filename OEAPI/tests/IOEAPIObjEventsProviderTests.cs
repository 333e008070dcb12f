/*
 * Adds an outbox handler through the event provider, fires the event at every advised sink, then
 * removes the handler and expects no sink to remain.
 */
using OEAPI;
using Xunit;

public class IOEAPIObjEventsProviderTests
{
    [Fact]
    public void OutboxHandlerGetsTheMessageIdUntilItIsRemoved()
    {
        ConnectionPoints points = new ConnectionPoints();
        IOEAPIObjEvents_Event events = points.Provider<IOEAPIObjEvents_Event>();
        int lastMsgId = 0;
        IOEAPIObjEvents_OnNewMessageInOutboxEventHandler onOutbox = msgId => lastMsgId = msgId;

        events.OnNewMessageInOutbox += onOutbox;
        points.Fire<IOEAPIObjEvents>(sink => sink.OnNewMessageInOutbox(7));

        Assert.Equal(typeof(IOEAPIObjEvents).GUID, points.RequestedIID);
        Assert.Equal(7, lastMsgId);

        events.OnNewMessageInOutbox -= onOutbox;

        // Remove finds onOutbox by delegate equality and unadvises that sink's cookie, which
        // empties Sinks.
        Assert.Empty(points.Sinks);
    }
}
