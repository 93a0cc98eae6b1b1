/*
 * Tests for AxWcViewer when it sits on a form but has no ActiveX object behind it. Reflection
 * drives every public property accessor the class declares, plus five named commands. Each one
 * must throw an InvalidActiveXStateException whose text matches one built from the member's name
 * and kind of access. A second test feeds seven notices through an AxWcViewerEventMulticaster,
 * first with no subscribers and then with one handler per event. It checks that each notice
 * reaches its own event with the viewer as sender.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using AxEltaBex;
using Xunit;

public class AxWcViewerTests
{
    // Created as a form's designer code creates it; with no ActiveX component on this machine the
    // control never gets its ocx.
    private static AxWcViewer CreateOnForm()
    {
        var viewer = new AxWcViewer();
        ((ISupportInitialize)viewer).BeginInit();
        new Form().Controls.Add(viewer);
        ((ISupportInitialize)viewer).EndInit();
        return viewer;
    }

    private static void AssertRefused(string name, AxHost.ActiveXInvokeKind kind, MethodInfo member, AxWcViewer viewer)
    {
        // Value-type parameters get their default (zero or false) and reference parameters get
        // null. This way the invocation has the right argument count and reaches the control's
        // state check.
        var arguments = Array.ConvertAll(member.GetParameters(), p => p.ParameterType.IsValueType ? Activator.CreateInstance(p.ParameterType) : null);
        // Reflection wraps whatever the invoked member throws in a TargetInvocationException, so
        // the control's own exception is the InnerException.
        var thrown = Assert.Throws<TargetInvocationException>(() => member.Invoke(viewer, arguments)).InnerException;
        Assert.IsType<AxHost.InvalidActiveXStateException>(thrown);
        // The thrown exception's text is compared with a new exception made from the same name and
        // kind, so a wrong member name or access kind fails here.
        Assert.Equal(new AxHost.InvalidActiveXStateException(name, kind).ToString(), thrown.ToString());
    }

    [Fact]
    public void EveryPropertyAndCommandIsRefusedBeforeTheActiveXControlExists()
    {
        var viewer = CreateOnForm();
        var checkedMembers = new List<string>();
        foreach (var property in typeof(AxWcViewer).GetProperties(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly))
        {
            // A read-only or write-only property has a null accessor. Each accessor that exists is
            // checked on its own, with the matching invoke kind.
            if (property.GetMethod != null)
            {
                AssertRefused(property.Name, AxHost.ActiveXInvokeKind.PropertyGet, property.GetMethod, viewer);
            }
            if (property.SetMethod != null)
            {
                AssertRefused(property.Name, AxHost.ActiveXInvokeKind.PropertySet, property.SetMethod, viewer);
            }
            checkedMembers.Add(property.Name);
        }
        foreach (var command in new[] { "IsReceiving", "Receive", "Abort", "IsPaused", "Pause" })
        {
            AssertRefused(command, AxHost.ActiveXInvokeKind.MethodInvoke, typeof(AxWcViewer).GetMethod(command), viewer);
            checkedMembers.Add(command);
        }
        // Properties are counted once each, whatever their accessors, so 21 means 16 declared
        // properties plus the five commands. Adding or removing a public property changes this
        // count.
        Assert.Equal(21, checkedMembers.Count);
    }

    /// <summary>
    /// Each notice carries distinct values, so the assertion can tell which argument landed in
    /// which event field.
    /// </summary>
    private static void SendEveryNotice(AxWcViewerEventMulticaster multicaster)
    {
        multicaster.OnConnectionStatusChanged(3);
        multicaster.OnFinishedReceiving(-2);
        multicaster.OnReceivedImage(4096, 77);
        multicaster.OnResize(320, 240);
        multicaster.OnRButtonDown();
        multicaster.OnSuperModeChanged(1);
        multicaster.OnHideSuper(0);
    }

    [Fact]
    public void EachNoticeReachesItsEventWithTheControlAsSenderAndIsDroppedWithNoHandler()
    {
        var viewer = CreateOnForm();
        var multicaster = new AxWcViewerEventMulticaster(viewer);
        // This first round runs before any handler is attached and must not throw. It leaves no
        // trace, because the list is created afterwards.
        SendEveryNotice(multicaster);

        var seen = new List<string>();
        viewer.OnConnectionStatusChanged += (s, e) => seen.Add($"{s == viewer} status {e.iStatusCode}");
        viewer.OnFinishedReceiving += (s, e) => seen.Add($"{s == viewer} finished {e.iErrCode}");
        viewer.OnReceivedImage += (s, e) => seen.Add($"{s == viewer} image {e.iImageLen} {e.tTimeStamp}");
        viewer.OnResize += (s, e) => seen.Add($"{s == viewer} resize {e.iNewWidth} {e.iNewHeight}");
        viewer.OnRButtonDown += (s, e) => seen.Add($"{s == viewer} right button");
        viewer.OnSuperModeChanged += (s, e) => seen.Add($"{s == viewer} super {e.bSuper}");
        viewer.OnHideSuper += (s, e) => seen.Add($"{s == viewer} hide {e.bHideSuper}");
        SendEveryNotice(multicaster);

        // The order follows SendEveryNotice, and each leading "True" confirms the sender was the
        // viewer itself.
        Assert.Equal(new[] { "True status 3", "True finished -2", "True image 4096 77", "True resize 320 240",
            "True right button", "True super 1", "True hide 0" }, seen);
    }
}
