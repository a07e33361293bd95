/*
 * Declares an empty controller class whose constructor does nothing.
 */
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.UI;

namespace BrireTia.SharperPhoto.Controllers
{
    class SettingsFormController
    {
        public SettingsFormController()
        { 
        
        }
    }
}
