using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

/// <summary>
/// A COM object's connection point, in managed code: it keeps the advised sinks by cookie and calls
/// them as the object would.
/// </summary>
public class ConnectionPoints : IConnectionPointContainer, IConnectionPoint
{
    public Guid RequestedIID;
    public readonly Dictionary<int, object> Sinks = new Dictionary<int, object>();
    private int lastCookie;

    /// <summary>
    /// The event provider that the runtime creates for an _Event interface of this object.
    /// </summary>
    public T Provider<T>()
    {
        Type provider = typeof(T).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
        return (T)Activator.CreateInstance(provider, BindingFlags.Instance | BindingFlags.NonPublic, null, new object[] { this }, null);
    }

    public void Fire<TSink>(Action<TSink> call)
    {
        foreach (TSink sink in Sinks.Values.ToList())
            call(sink);
    }

    public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
    {
        RequestedIID = riid;
        ppCP = this;
    }

    public void Advise(object pUnkSink, out int pdwCookie)
    {
        pdwCookie = ++lastCookie;
        Sinks.Add(pdwCookie, pUnkSink);
    }

    public void Unadvise(int dwCookie)
    {
        Sinks.Remove(dwCookie);
    }

    public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
    public void GetConnectionInterface(out Guid pIID) { throw new NotImplementedException(); }
    public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotImplementedException(); }
    public void EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }
}
