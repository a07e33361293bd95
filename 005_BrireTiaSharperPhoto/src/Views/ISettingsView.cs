/*
 * Declares an empty internal class with no members or behaviour.
 */
using WindowsLive.Writer.Api;

namespace BrireTia.SharperPhoto.Views
{
    class ISettingsView
    {
    }
}
