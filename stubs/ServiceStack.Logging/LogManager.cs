// Stand-in for ServiceStack.Logging (ILog, LogManager), which ships in ServiceStack.Interfaces, a
// package not served here. Only the members the parts call: a logger by type that writes its lines
// to System.Diagnostics.Trace, which the host's trace listeners receive.
using System;
using System.Diagnostics;

namespace ServiceStack.Logging
{
    public interface ILog
    {
        void Info(object message);
        void Error(object message, Exception exception);
    }

    public static class LogManager
    {
        public static ILog GetLogger(Type type)
        {
            return new TraceLog(type.FullName);
        }

        private class TraceLog : ILog
        {
            private readonly string _name;

            public TraceLog(string name)
            {
                _name = name;
            }

            public void Info(object message)
            {
                Trace.TraceInformation("{0}: {1}", _name, message);
            }

            public void Error(object message, Exception exception)
            {
                Trace.TraceError("{0}: {1} {2}", _name, message, exception);
            }
        }
    }
}
