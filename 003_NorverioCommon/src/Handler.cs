/*
 * Declares two callback types: one takes a log message string, the other takes nothing.
 */
namespace Norverio.Common
{
    public delegate void LogMessageHandler(string message);
    public delegate void WindowDisplayHandler();

}
