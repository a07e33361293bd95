// A short stand-in for the blog editor that hosts the plug-ins (the editor itself is not rebuilt):
// it loads the plug-in assemblies beside it, shows the post's HTML, offers one button per insertable
// content source, and on Publish runs the pre-publish hooks and prints the published HTML.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using WindowsLive.Writer.Api;

namespace WriterHost
{
    /// <summary>
    /// Each plug-in found is sorted once, at start. A publish hook is kept for Publish; any other
    /// plug-in with an insertable-content attribute gets a button that calls InsertContent; the
    /// rest are ignored. A ContentSource's HTML is appended to the editor text at once. A
    /// SmartContentSource's content is kept with its source and turned into HTML only on Publish,
    /// after every hook has agreed, in insertion order and after the post's HTML. Each plug-in gets
    /// its own empty HostProperties, while all hooks share one that lives as long as the form. The
    /// editor sits inside a PostEditorMainControl, so a search by that type name from the form's
    /// handle finds it.
    /// </summary>
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.Run(new PostEditorForm(args.Length > 0 ? File.ReadAllText(args[0]) : string.Empty));
        }
    }

    public class PostEditorForm : Form
    {
        private readonly PostEditorMainControl _postEditorMainControl;
        private readonly List<PublishNotificationHook> hooks = new List<PublishNotificationHook>();
        private readonly List<KeyValuePair<SmartContentSource, SmartContent>> smartContents = new List<KeyValuePair<SmartContentSource, SmartContent>>();
        private readonly HostProperties publishProperties = new HostProperties();

        public PostEditorForm(string postHtml)
        {
            Text = "Post editor";
            Size = new Size(900, 600);
            _postEditorMainControl = new PostEditorMainControl(postHtml) { Dock = DockStyle.Fill };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true };
            Controls.Add(_postEditorMainControl);
            Controls.Add(buttons);

            foreach (var plugin in LoadPlugins())
            {
                var menu = (InsertableContentSourceAttribute)Attribute.GetCustomAttribute(plugin.GetType(), typeof(InsertableContentSourceAttribute));
                if (plugin is PublishNotificationHook)
                {
                    hooks.Add((PublishNotificationHook)plugin);
                }
                else if (menu != null)
                {
                    var button = new Button { Text = menu.MenuText, AutoSize = true, Image = PluginImage(plugin.GetType()), TextImageRelation = TextImageRelation.ImageBeforeText };
                    button.Click += (s, e) => InsertContent(plugin);
                    buttons.Controls.Add(button);
                }
            }

            var publish = new Button { Text = "Publish", AutoSize = true };
            publish.Click += (s, e) => Publish();
            buttons.Controls.Add(publish);
        }

        public string PostHtml
        {
            get { return _postEditorMainControl.Body; }
            set { _postEditorMainControl.Body = value; }
        }

        /// <summary>Creates every class that carries WriterPlugin in the assemblies beside the host.</summary>
        private static IEnumerable<WriterPluginBase> LoadPlugins()
        {
            foreach (var file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll").OrderBy(f => f))
            {
                Type[] types;
                try
                {
                    types = Assembly.LoadFrom(file).GetTypes();
                }
                catch (Exception)
                {
                    continue;
                }

                foreach (var type in types.Where(t => !t.IsAbstract && typeof(WriterPluginBase).IsAssignableFrom(t) && t.IsDefined(typeof(WriterPluginAttribute), false)))
                {
                    var plugin = (WriterPluginBase)Activator.CreateInstance(type);
                    plugin.Initialize(new HostProperties());
                    yield return plugin;
                }
            }
        }

        private static Image PluginImage(Type type)
        {
            var info = (WriterPluginAttribute)Attribute.GetCustomAttribute(type, typeof(WriterPluginAttribute));
            var stream = info.ImagePath == null ? null : type.Assembly.GetManifestResourceStream(type, info.ImagePath);
            return stream == null ? null : Image.FromStream(stream);
        }

        public void InsertContent(WriterPluginBase plugin)
        {
            if (plugin is ContentSource)
            {
                string content = string.Empty;
                if (((ContentSource)plugin).CreateContent(this, ref content) == DialogResult.OK)
                {
                    PostHtml += content;
                }
            }
            else
            {
                var source = (SmartContentSource)plugin;
                var content = new SmartContent();
                if (source.CreateContent(this, content) == DialogResult.OK)
                {
                    smartContents.Add(new KeyValuePair<SmartContentSource, SmartContent>(source, content));
                }
            }
        }

        /// <summary>Returns the published HTML, or null when a hook stopped the publish.</summary>
        public string Publish()
        {
            var context = new PublishingContext();
            foreach (var hook in hooks)
            {
                if (!hook.OnPrePublish(this, publishProperties, context, true))
                {
                    MessageBox.Show(this, "A plug-in stopped the publish.", Text);
                    return null;
                }
            }

            string html = PostHtml + string.Concat(smartContents.Select(s => s.Key.GeneratePublishHtml(s.Value, context)).ToArray());
            Console.WriteLine(html);
            return html;
        }
    }

    /// <summary>Holds the post's HTML editor, where plug-ins look for the open post.</summary>
    public class PostEditorMainControl : UserControl
    {
        private readonly HtmlEditor _htmlEditor;

        public PostEditorMainControl(string postHtml)
        {
            _htmlEditor = new HtmlEditor { Multiline = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Body = postHtml };
            Controls.Add(_htmlEditor);
        }

        public string Body
        {
            get { return _htmlEditor.Body; }
            set { _htmlEditor.Body = value; }
        }
    }

    public class HtmlEditor : TextBox
    {
        public string Body
        {
            get { return Text; }
            set { Text = value; }
        }
    }

    public class HostProperties : IProperties
    {
        private readonly Dictionary<string, string> values = new Dictionary<string, string>();

        public bool GetBoolean(string name, bool defaultValue)
        {
            return values.ContainsKey(name) ? bool.Parse(values[name]) : defaultValue;
        }

        public void SetBoolean(string name, bool value)
        {
            values[name] = value.ToString();
        }

        public string GetString(string name, string defaultValue)
        {
            return values.ContainsKey(name) ? values[name] : defaultValue;
        }

        public void SetString(string name, string value)
        {
            values[name] = value;
        }
    }

    public class PublishingContext : IPublishingContext
    {
    }

    /// <summary>Keeps a smart content's properties, and copies the files it adds into a folder of the host's.</summary>
    public class SmartContent : ISmartContent, ISupportingFiles
    {
        private readonly string folder = Path.Combine(Path.Combine(Path.GetTempPath(), "WriterHost"), Guid.NewGuid().ToString("N"));
        private readonly List<string> filenames = new List<string>();
        private readonly HostProperties properties = new HostProperties();

        public IProperties Properties
        {
            get { return properties; }
        }

        public ISupportingFiles Files
        {
            get { return this; }
        }

        public void Add(string fileName, string sourceFilePath)
        {
            Directory.CreateDirectory(folder);
            File.Copy(sourceFilePath, Path.Combine(folder, fileName), true);
            if (!filenames.Contains(fileName))
            {
                filenames.Add(fileName);
            }
        }

        public Uri GetUri(string fileName)
        {
            return new Uri(Path.Combine(folder, fileName));
        }

        public string[] Filenames
        {
            get { return filenames.ToArray(); }
        }
    }
}
