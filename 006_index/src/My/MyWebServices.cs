/*
 * Holds the My.WebServices group. The attribute names SOAP client proxies as its member type and
 * the two helpers below as its create and dispose methods.
 */
namespace index.My
{
    using global::System;
    using global::System.ComponentModel;
    using global::System.Diagnostics;
    using global::System.Diagnostics.CodeAnalysis;
    using global::System.Runtime.InteropServices;
    using global::Microsoft.VisualBasic;

    internal sealed partial class MyProject
    {
        [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        internal sealed partial class MyWebServices
        {
            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public override bool Equals(object o)
            {
                return base.Equals(o);
            }
            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            internal new Type GetType()
            {
                // Hides object.GetType with new; the class is sealed, so the result matches the
                // runtime type.
                return typeof(MyWebServices);
            }
            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public override string ToString()
            {
                return base.ToString();
            }
            [DebuggerHidden()]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                // A proxy is created only when none exists yet, so repeated reads return the same
                // object.
                if (instance is null)
                {
                    return new T();
                }
                else
                {
                    return instance;
                }
            }
            [DebuggerHidden()]
            private void Dispose__Instance__<T>(ref T instance)
            {
                // Disposal only clears the caller's reference: unlike the form helper, nothing is
                // disposed, and the next create call builds a fresh object.
                instance = default;
            }
            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public MyWebServices()
            {
            }
        }
    }
}
