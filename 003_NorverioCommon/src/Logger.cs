/*
 * Provides a lazily created single instance that forwards error and debug text to whoever
 * subscribes to its two events; with no subscribers, messages are dropped.
 */
namespace Norverio.Common
{
    internal class Logger
    {
        private static Logger _instance;

        internal delegate void LogMessageHandler(string message);
        public event LogMessageHandler LogErrorMessage;
        public event LogMessageHandler LogDebugMessage; 

        /// <summary>
        /// Private, so instances come only from GetLogger.
        /// </summary>
        private Logger()
        {
            
        }

        internal void Error(string message)
        {
            LogErrorMessage?.Invoke(message);
        }

        internal void Debug(string message)
        {
            LogDebugMessage?.Invoke(message);
        }

        internal static Logger GetLogger()
        {
            if (_instance == null)
            {
                _instance = new Logger();
            }

            return _instance;
        }

    }
}
