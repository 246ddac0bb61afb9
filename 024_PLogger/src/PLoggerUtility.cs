/*
 * Declares an empty internal class with only a parameterless constructor.
 */
namespace PLogger {
    internal class PLoggerUtility {
        public PLoggerUtility() {}
    }
}
