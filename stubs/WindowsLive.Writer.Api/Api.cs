// A stand-in for the blog editor's plug-in API, which is not rebuilt here: only the types and
// members that the plug-ins of this project call, so that they build and load in stubs/WriterHost.
using System;
using System.Windows.Forms;

namespace WindowsLive.Writer.Api
{
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class WriterPluginAttribute : Attribute
    {
        public WriterPluginAttribute(string id, string name)
        {
            Id = id;
            Name = name;
        }

        public string Id { get; private set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string ImagePath { get; set; }
        public bool HasEditableOptions { get; set; }
        public string PublisherUrl { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class InsertableContentSourceAttribute : Attribute
    {
        public InsertableContentSourceAttribute(string menuText)
        {
            MenuText = menuText;
        }

        public string MenuText { get; private set; }
    }

    /// <summary>Options that the host keeps for one plug-in.</summary>
    public interface IProperties
    {
        bool GetBoolean(string name, bool defaultValue);
        void SetBoolean(string name, bool value);
        string GetString(string name, string defaultValue);
        void SetString(string name, string value);
    }

    public interface ISupportingFiles
    {
        void Add(string fileName, string sourceFilePath);
        Uri GetUri(string fileName);
        string[] Filenames { get; }
    }

    public interface ISmartContent
    {
        ISupportingFiles Files { get; }
        IProperties Properties { get; }
    }

    public interface IPublishingContext
    {
    }

    public interface ISmartContentEditorSite
    {
    }

    public abstract class WriterPluginBase
    {
        public IProperties Options { get; private set; }

        public virtual void Initialize(IProperties pluginOptions)
        {
            Options = pluginOptions;
        }
    }

    /// <summary>Gives HTML that the host adds to the post at once.</summary>
    public abstract class ContentSource : WriterPluginBase
    {
        public abstract DialogResult CreateContent(IWin32Window dialogOwner, ref string content);
    }

    /// <summary>Gives content that the host keeps and turns into HTML when it publishes.</summary>
    public abstract class SmartContentSource : WriterPluginBase
    {
        public abstract DialogResult CreateContent(IWin32Window dialogOwner, ISmartContent newContent);

        public virtual SmartContentEditor CreateEditor(ISmartContentEditorSite editorSite)
        {
            return new SmartContentEditor();
        }

        public abstract string GeneratePublishHtml(ISmartContent content, IPublishingContext publishingContext);
    }

    public class SmartContentEditor : UserControl
    {
    }

    /// <summary>Runs before the host publishes; false stops the publish.</summary>
    public abstract class PublishNotificationHook : WriterPluginBase
    {
        public abstract bool OnPrePublish(IWin32Window dialogOwner, IProperties properties, IPublishingContext publishingContext, bool publish);
    }

    public static class PluginDiagnostics
    {
        public static void DisplayError(string title, string details)
        {
            MessageBox.Show(details, title, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }
}
