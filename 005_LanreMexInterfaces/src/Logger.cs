/*
 * Wraps a log4net ILog behind a small facade. The static CreateLogger overloads take a logger name
 * from an instance's runtime type, a Type's full name or a plain string, and each instance member
 * passes messages and level checks straight to that ILog. Init loads log4net settings from the
 * application configuration file.
 */
using System;
using log4net;
using log4net.Config;

namespace LanreMex.Interfaces
{
    public class Logger
    {
        private ILog _log;

        /// <summary>
        /// Configures log4net from the application configuration file.
        /// </summary>
        public static void Init()
        {
            XmlConfigurator.Configure();
        }

        public static Logger CreateLogger(object instance)
        {
            // Uses the runtime type, so a subclass instance is logged under the subclass name. A
            // null instance throws here.
            return CreateLogger(instance.GetType());
        }

        public static Logger CreateLogger(Type type)
        {
            return CreateLogger(type.FullName);
        }

        public static Logger CreateLogger(string name)
        {
            // log4net hands back the same named logger for the same name, so several Logger
            // wrappers can share one underlying log.
            ILog logger = LogManager.GetLogger(name);
            return new Logger(logger);
        }

        private Logger(ILog log)
        {
            _log = log;
        }

        /// <summary>
        /// The level checks let callers skip building costly messages when that level is off.
        /// </summary>
        public bool IsDebugEnabled 
        {
            get { return _log.IsDebugEnabled; }
        }

        //// Methods related to Debug messages
        public void Debug(string message)
        {
            _log.Debug(message);
        }

        public bool IsInfoEnabled
        {
            get { return _log.IsInfoEnabled; }
        }

        //// Methods related to Info messages
        public void Info(string message)
        {
            _log.Info(message);
        }

        //// Methods related to Warn messages
        public bool IsWarnEnabled
        {
            get { return _log.IsWarnEnabled; }
        }
        public void Warn(string message)
        {
            _log.Warn(message);
        }

        //// Methods related to Errror messages
        public bool IsErrorEnabled
        {
            get { return _log.IsErrorEnabled; }
        }

        public void Error(string message)
        {
            _log.Error(message);
        }
    }
}
