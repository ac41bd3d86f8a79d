/*
 * Holds the application's display title as a compile-time constant.
 */
namespace E_DONUSUM
{
    public static class Constants
    {
        public const string FormTitle = "E-Dönüşüm";
    }
}
