/*
 * Chooses whether the editor shows the embedded picture or its source.
 */
namespace BrireTia.SharperPhoto.Views
{
    public enum PictureDisplayMode
    {
        EmbeddedPicture,
        SourcePicture
    }
}
