/*
 * Two named icon sizes, small and large, for callers to choose between.
 */
namespace BrireTia.SharperPhoto.Utils
{
    public enum IconSize
    {
        Small,
        Large,
    }
}
