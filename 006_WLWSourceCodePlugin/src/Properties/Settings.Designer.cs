namespace WLWSourceCodePlugin.Properties
{
    /// <summary>The formatter's user settings, kept between uses (see Settings.settings).</summary>
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("Normal")]
        public global::System.Windows.Forms.FormWindowState WindowState
        {
            get { return (global::System.Windows.Forms.FormWindowState)this["WindowState"]; }
            set { this["WindowState"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("900, 600")]
        public global::System.Drawing.Size WindowSize
        {
            get { return (global::System.Drawing.Size)this["WindowSize"]; }
            set { this["WindowSize"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("WhiteSmoke")]
        public global::System.Drawing.Color CodeBackgroundColor
        {
            get { return (global::System.Drawing.Color)this["CodeBackgroundColor"]; }
            set { this["CodeBackgroundColor"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("Silver")]
        public global::System.Drawing.Color CodeBorderColor
        {
            get { return (global::System.Drawing.Color)this["CodeBorderColor"]; }
            set { this["CodeBorderColor"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("Yellow")]
        public global::System.Drawing.Color SelectionColor
        {
            get { return (global::System.Drawing.Color)this["SelectionColor"]; }
            set { this["SelectionColor"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("White")]
        public global::System.Drawing.Color Alt1Color
        {
            get { return (global::System.Drawing.Color)this["Alt1Color"]; }
            set { this["Alt1Color"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("Gainsboro")]
        public global::System.Drawing.Color Alt2Color
        {
            get { return (global::System.Drawing.Color)this["Alt2Color"]; }
            set { this["Alt2Color"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("500")]
        public global::System.String BoxWidth
        {
            get { return (global::System.String)this["BoxWidth"]; }
            set { this["BoxWidth"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("4")]
        public global::System.String NumberOfSpacesPerTab
        {
            get { return (global::System.String)this["NumberOfSpacesPerTab"]; }
            set { this["NumberOfSpacesPerTab"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("1")]
        public global::System.String SelectionStart
        {
            get { return (global::System.String)this["SelectionStart"]; }
            set { this["SelectionStart"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("1")]
        public global::System.String SelectionEnd
        {
            get { return (global::System.String)this["SelectionEnd"]; }
            set { this["SelectionEnd"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("2")]
        public global::System.Int32 SelectedLanguage
        {
            get { return (global::System.Int32)this["SelectedLanguage"]; }
            set { this["SelectedLanguage"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("4")]
        public global::System.Int32 SelectedFontSize
        {
            get { return (global::System.Int32)this["SelectedFontSize"]; }
            set { this["SelectedFontSize"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("True")]
        public global::System.Boolean EnableBox
        {
            get { return (global::System.Boolean)this["EnableBox"]; }
            set { this["EnableBox"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("False")]
        public global::System.Boolean EnableLineNumbers
        {
            get { return (global::System.Boolean)this["EnableLineNumbers"]; }
            set { this["EnableLineNumbers"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("False")]
        public global::System.Boolean EnableAlternatingLine
        {
            get { return (global::System.Boolean)this["EnableAlternatingLine"]; }
            set { this["EnableAlternatingLine"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("True")]
        public global::System.Boolean EnableTabsToSpaces
        {
            get { return (global::System.Boolean)this["EnableTabsToSpaces"]; }
            set { this["EnableTabsToSpaces"] = value; }
        }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("False")]
        public global::System.Boolean EnableSelection
        {
            get { return (global::System.Boolean)this["EnableSelection"]; }
            set { this["EnableSelection"] = value; }
        }
    }
}
