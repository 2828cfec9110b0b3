/*
 * Checks that the event provider named by each _Event interface's ComEventInterface attribute
 * talks correctly to a COM event source. EventSource answers FindConnectionPoint with itself and
 * keeps advised sinks by cookie. The test builds a handler of the event's delegate type that
 * records its arguments, then adds it and calls the sink. It then checks that removing the last
 * handler, or disposing the provider, unadvises that sink.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using Xunit;

namespace CSharpTests.Interop
{
    // Managed stand-in for a COM event source: its container hands out one connection point that keeps the advised sinks.
    class EventSource : IConnectionPointContainer, IConnectionPoint
    {
        public Guid Asked;
        public readonly Dictionary<int, object> Sinks = new Dictionary<int, object>();
        int next;
        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { Asked = riid; ppCP = this; }
        /// <summary>
        /// Cookies start at 1 and only grow, so a removed cookie is never handed out again.
        /// </summary>
        public void Advise(object pUnkSink, out int pdwCookie) { Sinks[pdwCookie = ++next] = pUnkSink; }
        public void Unadvise(int dwCookie) { Sinks.Remove(dwCookie); }
        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotSupportedException();
        public void GetConnectionInterface(out Guid pIID) => throw new NotSupportedException();
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => throw new NotSupportedException();
        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotSupportedException();
    }

    public class EventProviderTests
    {
        // The runtime finds a provider through ComEventInterface on the _Event interface and hands it the COM object.
        [Theory]
        [InlineData(typeof(CalneMex.IiManMailScriptObjEvents_Event), "OnSend")]
        [InlineData(typeof(IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_Event), "OnOK")]
        [InlineData(typeof(IIntegrationDlg._IDocListDlgEvents_Event), "OnCancel")]
        [InlineData(typeof(LanbeTor._IDialogEvents_Event), "OnChange")]
        [InlineData(typeof(LanbeTor._IOpenCommandEvents_Event), "DocumentBeforeOpen")]
        public void FirstHandlerAdvisesSinkThatForwardsAndLastRemoveOrDisposeUnadvises(Type events, string name)
        {
            var attr = events.GetCustomAttribute<ComEventInterfaceAttribute>();
            var src = new EventSource();
            var provider = Activator.CreateInstance(attr.EventProvider, src);
            var ev = events.GetEvent(name);
            var args = new List<object[]>();
            // One parameter expression per argument of the delegate's Invoke. The handler
            // therefore has the event's exact signature whatever it is.
            var ps = ev.EventHandlerType.GetMethod("Invoke").GetParameters().Select(p => Expression.Parameter(p.ParameterType)).ToArray();
            Action<object[]> got = args.Add;
            // The compiled body boxes every argument into an object[] and appends it to args. One
            // handler call leaves exactly one entry.
            var handler = Expression.Lambda(ev.EventHandlerType, Expression.Invoke(Expression.Constant(got),
                Expression.NewArrayInit(typeof(object), ps.Select(p => Expression.Convert(p, typeof(object))))), ps).Compile();

            ev.AddEventHandler(provider, handler);
            Assert.Equal(attr.SourceInterface.GUID, src.Asked);
            var sink = Assert.Single(src.Sinks.Values);
            var call = attr.SourceInterface.GetMethod(name);
            // Value-type parameters get their default value and all others the string "x".
            // Invoking the source-interface method on the sink should then reach the handler with
            // these same values.
            var sent = call.GetParameters().Select(p => p.ParameterType.IsValueType ? Activator.CreateInstance(p.ParameterType) : (object)"x").ToArray();
            call.Invoke(sink, sent);
            Assert.Equal(sent, Assert.Single(args));

            // The last remove unadvises, then releases the point, which Marshal refuses for a managed object.
            var e = Record.Exception(() => ev.RemoveEventHandler(provider, handler));
            Assert.Empty(src.Sinks);
            // RemoveEventHandler goes through reflection, so the ArgumentException may arrive
            // wrapped in a TargetInvocationException. It is unwrapped before the type check.
            Assert.IsType<ArgumentException>((e as TargetInvocationException)?.InnerException ?? e);

            // Disposing the provider unadvises a sink still subscribed.
            ev.AddEventHandler(provider, handler);
            // Dispose may fail on the same release step, so its exception is recorded and ignored;
            // only the unadvise matters.
            Record.Exception(() => ((IDisposable)provider).Dispose());
            Assert.Empty(src.Sinks);
        }
    }
}
