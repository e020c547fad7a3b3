/*
 * Checks that each AxHost wrapper refuses every call before its ActiveX control is created. Every
 * public method declared on the host is invoked on a new host with default arguments, except event
 * accessors and property accessors whose names do not end in Index. Each call must fail with
 * InvalidActiveXStateException.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CSharp.Tests
{
    /// <summary>The Windows Forms hosts before their control exists.</summary>
    public class HostTests
    {
        [Theory]
        [InlineData(typeof(AxCaller_ID_ActiveX.AxcCallerID))]
        [InlineData(typeof(AxTAPI_Modem.AxcTapi))]
        public void EveryMemberThrowsUntilTheControlExists(Type hostType)
        {
            using (var host = (AxHost)Activator.CreateInstance(hostType))
            {
                // Ordinary methods are kept; special-name accessors are kept only when their names
                // end in Index, such as get_LineIndex and set_LineIndex.
                var members = hostType.GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly)
                    .Where(m => !m.IsSpecialName || m.Name.EndsWith("Index"))
                    .Where(m => !m.Name.StartsWith("add_") && !m.Name.StartsWith("remove_"))
                    .ToList();
                // Guards against the filter leaving nothing to test.
                Assert.NotEmpty(members);
                foreach (var member in members)
                {
                    // By-ref parameters get a boxed default of their element type, with a by-ref
                    // object given a boxed int 0; other value types get their default, and
                    // references get null.
                    var args = member.GetParameters()
                        .Select(p => p.ParameterType.IsByRef ? Activator.CreateInstance(p.ParameterType.GetElementType() == typeof(object) ? typeof(int) : p.ParameterType.GetElementType())
                                   : p.ParameterType.IsValueType ? Activator.CreateInstance(p.ParameterType) : null)
                        .ToArray();
                    // Reflection wraps the thrown exception, so the inner one is checked.
                    var thrown = Assert.Throws<TargetInvocationException>(() => member.Invoke(host, args));
                    Assert.IsType<AxHost.InvalidActiveXStateException>(thrown.InnerException);
                }
            }
        }
    }
}
