// Stands in for CefSharp's JavascriptObjectRepository: keeps the objects bound for the page's JavaScript.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace CefSharp
{
    public class JavascriptObjectRepository : IJavascriptObjectRepository
    {
        private readonly Dictionary<string, object> objects = new Dictionary<string, object>();

        public void Register(string name, object objectToBind, bool isAsync = false, BindingOptions options = null)
        {
            objects[name] = objectToBind;
        }

        /// <summary>
        /// Calls a bound method as the page's script would, e.g. Call("js", "getCameraList") for
        /// js.getCameraList(): the method name is camel-cased as CefSharp binds it, and the
        /// arguments are converted to the parameter types.
        /// </summary>
        public object Call(string objectName, string methodName, params object[] args)
        {
            object target = objects[objectName];
            MethodInfo method = target.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
                .First(m => char.ToLowerInvariant(m.Name[0]) + m.Name.Substring(1) == methodName && m.GetParameters().Length == args.Length);
            ParameterInfo[] parameters = method.GetParameters();
            object[] converted = new object[args.Length];
            for (int i = 0; i < args.Length; i++)
            {
                converted[i] = args[i] == null ? null : Convert.ChangeType(args[i], parameters[i].ParameterType);
            }
            return method.Invoke(target, converted);
        }
    }
}
