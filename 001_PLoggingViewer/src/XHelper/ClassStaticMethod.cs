/*
 * Walks from a type up through its base types and invokes the named member on the first type where
 * findFlags finds it, returning null if none does, so null may also mean the member itself
 * returned null.
 */
using System;
using System.Reflection;

namespace PLoggingViewer.XHelper
{
    /// <summary>
    /// 型の階層をさかのぼってメンバーを探し、見つけた型で呼び出す
    /// </summary>
    public static class ClassStaticMethod
    {
        public static object GetSuperClassInvokeMember(Type type, string name, BindingFlags findFlags, BindingFlags invokeFlags, Binder binder, object target, object[] args)
        {
            for (Type t = type; t != null; t = t.BaseType)
            {
                if (t.GetMember(name, findFlags).Length > 0)
                    return t.InvokeMember(name, invokeFlags, binder, target, args);
            }
            return null;
        }
    }
}
