// Stand-in for the COM activation of the chart library's native server (EncXCOM.dll) and of the
// installer's server. Mono has no COM: here `new XClass()` on an interop [ComImport] class is
// registered as a client-activated remoting type, so its construction and every later call arrive
// at this channel's sink, which creates the stand-in class of the same name without "Class"
// (LibraryClass -> EncXCOM.Library) and dispatches each call to it by member name.
using System;
using System.Collections;
using System.Collections.Concurrent;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Activation;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading;

namespace EncXCOM
{
    public static class Activation
    {
        const string Scheme = "encx:";
        static readonly ConcurrentDictionary<string, object> objects = new ConcurrentDictionary<string, object>();
        static readonly ConditionalWeakTable<object, object> proxies = new ConditionalWeakTable<object, object>();
        static int lastId;
        static bool registered;

        /// <summary>
        /// What the Windows registry does for COM: routes `new` of every [ComImport] class of both
        /// interop assemblies to the stand-in. Must run before the code that creates them is compiled.
        /// </summary>
        public static void Register()
        {
            if (registered) return;
            registered = true;
            ChannelServices.RegisterChannel(new Channel(), false);
            // What COM's runtime does for its objects: ReleaseComObject takes the stand-in's.
            new HarmonyLib.Harmony("EncXCOM").Patch(typeof(System.Runtime.InteropServices.Marshal).GetMethod("ReleaseComObject"),
                prefix: new HarmonyLib.HarmonyMethod(typeof(Activation).GetMethod(nameof(ReleaseStandIn), BindingFlags.NonPublic | BindingFlags.Static)));
            foreach (var asm in new[] { typeof(ENCX.LibraryClass).Assembly, typeof(ManageENC.ManagerClass).Assembly })
                foreach (var t in asm.GetTypes().Where(t => t.IsClass && t.IsImport))
                    RemotingConfiguration.RegisterActivatedClientType(t, Scheme + "//activator");
        }

        /// <summary>Releasing a stand-in object leaves no reference count: 0, and Mono's own code is skipped.</summary>
        static bool ReleaseStandIn(object o, ref int __result)
        {
            if (o == null || Unwrap(o) == o) return true;
            __result = 0;
            return false;
        }

        /// <summary>The stand-in object behind a proxy the program hands back, else the value itself.</summary>
        public static object Unwrap(object value)
        {
            if (value == null || !RemotingServices.IsTransparentProxy(value)) return value;
            if (RemotingServices.GetRealProxy(value) is StandInProxy p) return p.Target;
            return objects.TryGetValue(RemotingServices.GetObjectUri((MarshalByRefObject)value), out var o) ? o : value;
        }

        /// <summary>A stand-in object as the program sees it: a proxy that takes any interface cast.</summary>
        public static object Wrap(object value, Type declared)
        {
            if (value == null || RemotingServices.IsTransparentProxy(value)) return value;
            bool standIn = value.GetType().Assembly == typeof(Activation).Assembly;
            if (declared.IsEnum && !(value is Enum && value.GetType() == declared)) return Enum.ToObject(declared, value);
            if (!standIn && !(declared.IsInterface && !(value is string))) return value;
            var type = declared.IsInterface || declared.IsMarshalByRef ? declared : typeof(MarshalByRefObject);
            return proxies.GetValue(value, v => new StandInProxy(type, v).GetTransparentProxy());
        }

        static IMessage Invoke(object target, IMethodCallMessage call)
        {
            try
            {
                var args = call.Args.Select(Unwrap).ToArray();
                var method = target.GetType().GetMethods().FirstOrDefault(m => m.Name == call.MethodName && m.GetParameters().Length == args.Length)
                    ?? throw new MissingMethodException(target.GetType().Name, call.MethodName);
                var parameters = method.GetParameters();
                for (int i = 0; i < args.Length; i++)
                    args[i] = Convert(args[i], parameters[i].ParameterType);
                var ret = method.Invoke(target, args);
                var declared = call.MethodBase is MethodInfo mi ? mi.ReturnType : typeof(object);
                var outs = call.MethodBase.GetParameters();
                for (int i = 0; i < args.Length && i < outs.Length; i++)
                    if (outs[i].ParameterType.IsByRef) args[i] = Wrap(args[i], outs[i].ParameterType.GetElementType());
                return new ReturnMessage(declared == typeof(void) ? null : Wrap(ret, declared), args, args.Length, call.LogicalCallContext, call);
            }
            catch (Exception e)
            {
                return new ReturnMessage(e is TargetInvocationException && e.InnerException != null ? e.InnerException : e, call);
            }
        }

        static object Convert(object value, Type type)
        {
            if (type.IsByRef) type = type.GetElementType();
            if (value == null || type.IsInstanceOfType(value)) return value;
            if (type.IsEnum) return Enum.ToObject(type, value);
            return value is IConvertible ? System.Convert.ChangeType(value, type) : value;
        }

        sealed class StandInProxy : RealProxy, IRemotingTypeInfo
        {
            public readonly object Target;
            public StandInProxy(Type type, object target) : base(type) { Target = target; }
            public string TypeName { get; set; }
            public bool CanCastTo(Type type, object o) => type.IsImport || type.IsInstanceOfType(Target);
            public override IMessage Invoke(IMessage msg) => Activation.Invoke(Target, (IMethodCallMessage)msg);
        }

        sealed class Channel : IChannelSender, IMessageSink, IChannelInfo
        {
            public string ChannelName => "encx";
            public int ChannelPriority => 100;
            public object[] ChannelData { get; set; } = { Scheme };
            public IMessageSink NextSink => null;

            public string Parse(string url, out string objectURI)
            {
                objectURI = url;
                return url != null && url.StartsWith(Scheme) ? Scheme : null;
            }

            public IMessageSink CreateMessageSink(string url, object remoteChannelData, out string objectURI)
            {
                objectURI = url;
                return (url != null && url.StartsWith(Scheme)) || (remoteChannelData is string s && s == Scheme) ? this : null;
            }

            public IMessageCtrl AsyncProcessMessage(IMessage msg, IMessageSink replySink) => throw new NotSupportedException();

            public IMessage SyncProcessMessage(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                if (call.MethodName == "Activate" && call.ArgCount == 1 && call.Args[0] is IConstructionCallMessage ctor)
                {
                    var name = ctor.ActivationType.Name;
                    var type = typeof(Activation).Assembly.GetType("EncXCOM." + name.Substring(0, name.Length - "Class".Length));
                    if (type == null)
                        return new ReturnMessage(new NotImplementedException(name + " has no stand-in"), call);
                    string uri = Scheme + "//object/" + Interlocked.Increment(ref lastId);
                    objects[uri] = Activator.CreateInstance(type);
                    var objRef = new ObjRef { URI = uri, ChannelInfo = this };
                    var response = new ConstructionResponse(new[] { new Header("__Return", objRef) }, ctor);
                    return new ReturnMessage(response, null, 0, call.LogicalCallContext, call);
                }
                return Invoke(objects[call.Uri], call);
            }
        }
    }

    /// <summary>
    /// The handlers of one event, each raised on the synchronization context it was added on (the
    /// form's thread for a form), or directly where it had none or where that is the caller's.
    /// </summary>
    public sealed class Event
    {
        readonly ArrayList handlers = new ArrayList();

        public void Add(Delegate handler)
        {
            lock (handlers) handlers.Add(new DictionaryEntry(handler, SynchronizationContext.Current));
        }

        public void Remove(Delegate handler)
        {
            lock (handlers)
                for (int i = handlers.Count - 1; i >= 0; i--)
                    if (Equals(((DictionaryEntry)handlers[i]).Key, handler)) { handlers.RemoveAt(i); break; }
        }

        public void Raise(params object[] args)
        {
            object[] copy;
            lock (handlers) copy = handlers.ToArray();
            foreach (DictionaryEntry h in copy)
            {
                var handler = (Delegate)h.Key;
                if (h.Value is SynchronizationContext context && context != SynchronizationContext.Current) context.Post(_ => handler.DynamicInvoke(args), null);
                else handler.DynamicInvoke(args);
            }
        }
    }
}
