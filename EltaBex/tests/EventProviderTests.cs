/*
 * Tests for _IWcViewerEvents_EventProvider against a hand-written connection point that records
 * lookups, advised sinks and unadvised cookies. Each handler added to the provider becomes its own
 * advised sink, with cookies numbered from 1. Removing a handler unadvises the first sink holding
 * that delegate. Dispose unadvises every sink still held, and a provider that is never disposed
 * unadvises once it is finalized. xUnit builds a fresh class instance per test, so every test
 * starts with an empty point.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using EltaBex;
using Xunit;

public class EventProviderTests
{
    // The component's connection point, as the test supplies it: it keeps the advised sinks.
    private class ConnectionPoint : IConnectionPointContainer, IConnectionPoint
    {
        /// <summary>
        /// Advised sinks keyed by their cookie. Unadvise removes the entry and records the cookie
        /// in Unadvised.
        /// </summary>
        public readonly Dictionary<int, _IWcViewerEvents> Sinks = new Dictionary<int, _IWcViewerEvents>();
        public readonly List<int> Unadvised = new List<int>();
        public readonly List<Guid> Requested = new List<Guid>();
        /// <summary>
        /// Pre-incremented in Advise, so the first cookie handed out is 1.
        /// </summary>
        private int lastCookie;

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            Requested.Add(riid);
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++lastCookie;
            Sinks.Add(pdwCookie, (_IWcViewerEvents)pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            Sinks.Remove(dwCookie);
            Unadvised.Add(dwCookie);
        }

        public void Fire(Action<_IWcViewerEvents> notice)
        {
            // The sinks are copied first, so a sink that unadvises while handling a notice cannot
            // break the enumeration.
            foreach (var sink in Sinks.Values.ToList())
            {
                notice(sink);
            }
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotSupportedException();
        public void GetConnectionInterface(out Guid pIID) => throw new NotSupportedException();
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => throw new NotSupportedException();
        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotSupportedException();
    }

    private readonly ConnectionPoint point = new ConnectionPoint();
    private readonly _IWcViewerEvents_EventProvider provider;
    private readonly _IWcViewerEvents_Event events;

    public EventProviderTests()
    {
        provider = new _IWcViewerEvents_EventProvider(point);
        events = provider;
    }

    [Fact]
    public void EachAddAdvisesItsOwnHelperAndANoticeReachesOnlyItsDelegate()
    {
        var seen = new List<string>();
        events.OnConnectionStatusChanged += code => seen.Add($"status {code}");
        events.OnFinishedReceiving += code => seen.Add($"finished {code}");
        events.OnReceivedImage += (length, time) => seen.Add($"image {length} {time}");
        events.OnResize += (width, height) => seen.Add($"resize {width} {height}");
        events.OnRButtonDown += () => seen.Add("right button");
        events.OnSuperModeChanged += super => seen.Add($"super {super}");
        events.OnHideSuper += hide => seen.Add($"hide {hide}");

        // Seven adds produce a single lookup, for the _IWcViewerEvents interface GUID.
        Assert.Equal(new[] { typeof(_IWcViewerEvents).GUID }, point.Requested);
        // Each of the seven adds advised a separate sink, with cookies 1 through 7.
        Assert.Equal(new[] { 1, 2, 3, 4, 5, 6, 7 }, point.Sinks.Keys);
        // Every notice goes to all seven sinks, yet exactly one entry per notice appears below, so
        // only the sink holding that event's delegate reacts.
        point.Fire(sink => sink.OnConnectionStatusChanged(3));
        point.Fire(sink => sink.OnFinishedReceiving(-2));
        point.Fire(sink => sink.OnReceivedImage(4096, 77));
        point.Fire(sink => sink.OnResize(320, 240));
        point.Fire(sink => sink.OnRButtonDown());
        point.Fire(sink => sink.OnSuperModeChanged(1));
        point.Fire(sink => sink.OnHideSuper(0));
        Assert.Equal(new[] { "status 3", "finished -2", "image 4096 77", "resize 320 240", "right button", "super 1", "hide 0" }, seen);
    }

    [Fact]
    public void RemoveDropsTheFirstMatchingHelperOnlyAndIgnoresAnUnknownHandler()
    {
        var calls = 0;
        _IWcViewerEvents_OnFinishedReceivingEventHandler handler = code => calls++;
        events.OnFinishedReceiving += handler;
        events.OnFinishedReceiving += handler;
        events.OnResize += (width, height) => { };

        // The same delegate was added twice, with cookies 1 and 2. Removing it once unadvises only
        // cookie 1. The two lambdas that follow were never added, so nothing else is unadvised.
        events.OnFinishedReceiving -= handler;
        events.OnFinishedReceiving -= code => { };
        events.OnHideSuper -= hide => { };

        Assert.Equal(new[] { 1 }, point.Unadvised);
        point.Fire(sink => sink.OnFinishedReceiving(0));
        // The sink with cookie 2 still holds the handler, so the notice counts once.
        Assert.Equal(1, calls);
    }

    [Fact]
    public void DisposeUnadvisesEveryHelperStillHeld()
    {
        provider.Dispose();
        // Disposing before any add does not look up the connection point.
        Assert.Empty(point.Requested);

        events.OnRButtonDown += () => { };
        events.OnSuperModeChanged += super => { };
        events.OnHideSuper += hide => { };
        provider.Dispose();

        // Sorted, because only the set of unadvised cookies is checked, not the order Dispose
        // uses.
        Assert.Equal(new[] { 1, 2, 3 }, point.Unadvised.OrderBy(cookie => cookie));
        events.OnRButtonDown += () => { };
        // An add after Dispose looks up the connection point again, making two lookups in all.
        Assert.Equal(2, point.Requested.Count);
    }

    [Fact]
    public void AProviderNeverDisposedUnadvisesWhenCollected()
    {
        // Made on a thread of its own, so that no stale slot of this stack keeps it alive under Mono's scan.
        var thread = new Thread(() =>
        {
            _IWcViewerEvents_Event left = new _IWcViewerEvents_EventProvider(point);
            left.OnRButtonDown += () => { };
        });
        thread.Start();
        thread.Join();
        // Finalization timing is not fixed, so up to ten collect-and-wait rounds run, stopping as
        // soon as cookie 1 is unadvised.
        for (var attempt = 0; attempt < 10 && point.Unadvised.Count == 0; attempt++)
        {
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }
        Assert.Equal(new[] { 1 }, point.Unadvised);
    }
}
