using System;
using System.Collections.Generic;
using System.Text;
using System.Collections.ObjectModel;
using System.Windows.Forms;
using WindowsLive.Writer.Api;
using BrireTia.SharperPhoto.Models;
using BrireTia.SharperPhoto.Utils;

namespace BrireTia.SharperPhoto
{
    /// <summary>
    /// Represent the plugin settings stored on Windows Live Writer
    /// </summary>
    class PluginSettings
    {
        //Settings names
        private const string QUICK_EDIT_COLLAPSED = "QE_COLLAPSED";
        private const string USE_CUSTOM_EDITOR = "USE_CUSTOM_EDITOR";
        private const string DEFAULT_EDITOR = "DEFAULT_EDITOR";
        private const string CUSTOM_EDITORS = "CUSTOM_EDITORS";
        /// <summary>
        /// The stored key text differs from the constant name; changing it would lose the value
        /// already saved for existing users.
        /// </summary>
        private const string FIRST_TIME_PLUGIN_USE = "FIRST_TIME_PLUGING";

        private readonly IProperties settings;
        private List<Editor> customEditors;

        public PluginSettings(IProperties properties)
        {
            settings = properties;
        }

        /// <summary>
        /// Gets or sets a value indicating whether quick edit menu is collapsed
        /// </summary>
        /// <value><c>true</c> if edit menu is collapsed; otherwise, <c>false</c>.</value>
        public bool QuickEditCollapsed
        {
            // Defaults to collapsed when nothing has been stored yet.
            get { return settings.GetBoolean(QUICK_EDIT_COLLAPSED, true); }
            set { settings.SetBoolean(QUICK_EDIT_COLLAPSED, value); }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the first time plugin use.
        /// </summary>
        /// <value><c>true</c> if [first time plugin use]; otherwise, <c>false</c>.</value>
        public bool FirstTimePlugginUse
        {
            // Defaults to true until a value is saved, so the first run is detected by the absence
            // of the key.
            get { return settings.GetBoolean(FIRST_TIME_PLUGIN_USE, true); }
            set { settings.SetBoolean(FIRST_TIME_PLUGIN_USE, value); }
        }


        /// <summary>
        /// Gets or sets a value indicating whether to use custom editor.
        /// </summary>
        /// <value><c>true</c> if [use custom editor]; otherwise, <c>false</c>.</value>
        public bool UseCustomEditor
        {
            get { return settings.GetBoolean(USE_CUSTOM_EDITOR, false); }
            set { settings.SetBoolean(USE_CUSTOM_EDITOR, value); }
        }


        /// <summary>
        /// Gets or sets the default editor path.
        /// </summary>
        /// <value>The default editor path.</value>
        public string DefaultEditorPath
        {
            get { return settings.GetString(DEFAULT_EDITOR, string.Empty); }
            set { settings.SetString(DEFAULT_EDITOR, value); }
        }

        /// <summary>
        /// Gets or sets the custom editors string xml serialized.
        /// </summary>
        /// <value>The custom editors string.</value>
        private string CustomEditorsStrings
        {
            get { return settings.GetString(CUSTOM_EDITORS, string.Empty); }
            set { settings.SetString(CUSTOM_EDITORS, value); }
        }

        /// <summary>
        /// Gets the custom editors.
        /// </summary>
        /// <value>The custom editors.</value>
        public ReadOnlyCollection<Editor> CustomEditors
        {
            // Parses the stored XML once and caches it; later reads return views over the same
            // cached list, so they reflect saves made through SaveCustomEditors.
            get
            {
                if (customEditors == null)
                {
                    Editor[] items = GetCustomEditors();
                    customEditors = new List<Editor>(items);
                }

                return customEditors.AsReadOnly();
            }
        }

        /// <summary>
        /// Parses the Editor collection from the string stored in the properties value
        /// </summary>
        /// <returns></returns>
        private Editor[] GetCustomEditors()
        {
            string editorsString = CustomEditorsStrings;
            Editor[] editors = null;

            if (!string.IsNullOrEmpty(editorsString))
            {
                try
                {
                    editors = GenericXmlSerializer.Deserialize<Editor[]>(editorsString);
                }
                catch (Exception)
                {
                }
            }

            //Insurance policy check for editors
            if (editors == null)
                editors = new Editor[0];

            return editors;
        }


        /// <summary>
        /// Saves the custom editors.
        /// </summary>
        /// <param name="editors">The editors.</param>
        /// <returns></returns>
        public bool SaveCustomEditors(Editor[] editors)
        {
            bool result = true;
            try
            {
                // The setting is written before the cache is updated, so a serialization failure
                // leaves both stored value and cache unchanged and returns false.
                CustomEditorsStrings = GenericXmlSerializer.Serialize<Editor[]>(editors);
                if (customEditors == null)
                    customEditors = new List<Editor>();

                customEditors.Clear();
                // Throws if editors is null, after the setting has already been written, so the
                // stored value and cache can then disagree; the catch reports false.
                customEditors.AddRange(editors);
            
            }
            
            catch (Exception)
            {
                result = false;
            }

            return result;
        }

    }
}
