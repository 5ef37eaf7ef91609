// Part of the Visual Studio host example: makes a plain host object answer as one or more of Visual Studio's
// automation interfaces (EnvDTE, CommandBars). A call goes to the host object's property or method of the same
// name (get_X/set_X to property X, get_Item to method Item); a member the host does not provide throws.
using System;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace VsAddinHost
{
    public class Facade : RealProxy, IRemotingTypeInfo
    {
        private readonly object target;
        private readonly Type[] interfaces;

        private Facade(object target, Type[] interfaces) : base(interfaces[0])
        {
            this.target = target;
            this.interfaces = interfaces;
        }

        public static T As<T>(object target, params Type[] more)
        {
            return (T)new Facade(target, new[] { typeof(T) }.Concat(more).ToArray()).GetTransparentProxy();
        }

        /// <summary>The host object behind an interface that As made.</summary>
        public static object TargetOf(object facade)
        {
            return ((Facade)RemotingServices.GetRealProxy(facade)).target;
        }

        public string TypeName { get { return interfaces[0].FullName; } set { } }

        public bool CanCastTo(Type fromType, object o)
        {
            return interfaces.Any(i => fromType.IsAssignableFrom(i)) || fromType.IsInstanceOfType(target);
        }

        public override IMessage Invoke(IMessage msg)
        {
            var call = (IMethodCallMessage)msg;
            string name = call.MethodName;
            object[] args = call.Args;
            try
            {
                object result;
                if (name == "GetType")
                    result = interfaces[0];
                else if (name.StartsWith("get_") && name != "get_Item" && args.Length == 0)
                    result = Property(name.Substring(4)).GetValue(target, null);
                else if (name.StartsWith("set_") && args.Length == 1)
                {
                    Property(name.Substring(4)).SetValue(target, args[0], null);
                    result = null;
                }
                else
                {
                    string method = name == "get_Item" ? "Item" : name;
                    MethodInfo m = target.GetType().GetMethods().FirstOrDefault(x => x.Name == method && x.GetParameters().Length == args.Length);
                    if (m == null)
                        throw new NotSupportedException("The Visual Studio host example does not provide " + call.MethodBase.DeclaringType.Name + "." + name);
                    // Type.Missing (an omitted optional argument) reaches the host method as null.
                    result = m.Invoke(target, args.Select(a => a == Type.Missing ? null : a).ToArray());
                }
                return new ReturnMessage(result, args, args.Length, call.LogicalCallContext, call);
            }
            catch (TargetInvocationException ex)
            {
                return new ReturnMessage(ex.InnerException, call);
            }
            catch (Exception ex)
            {
                return new ReturnMessage(ex, call);
            }
        }

        private PropertyInfo Property(string name)
        {
            PropertyInfo p = target.GetType().GetProperty(name);
            if (p == null)
                throw new NotSupportedException("The Visual Studio host example does not provide " + name);
            return p;
        }
    }
}
