/*
 * Contract for anything that can record a single text message.
 */
namespace E_DONUSUM.Logging
{
    public interface ILogger
    {
        void Log(string message);
    }
}
