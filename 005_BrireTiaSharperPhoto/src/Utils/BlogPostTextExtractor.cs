/*
 * Reads the HTML body of the post open in the host editor by walking its open forms and controls
 * with reflection. GetMainForm picks a form, GetMainEditorControl finds the editor control inside
 * it, and GetHtmlDynamic reads that control's private "_htmlEditor" field and then its "Body"
 * property. Each lookup falls back to looser matches, and any failure yields an empty string
 * instead of an exception.
 */
using System;
using System.Windows.Forms;
using System.Reflection;

namespace BrireTia.SharperPhoto.Utils
{
    class BlogPostTextExtractor
    {
        public string ExtractText()
        {
            return GetHtmlDynamic();
        }

        private string GetHtmlDynamic()
        {
            // Stays empty unless every reflection step succeeds, so callers get "" when no form,
            // control, field or property is found.
            string strText = string.Empty;

            try
            {

                object _mainControl = GetMainEditorControl();
                if (_mainControl != null)
                {
                    // The field is a private instance member, so both NonPublic and Instance flags
                    // are needed; GetField returns null when it is absent.
                    System.Reflection.FieldInfo _fiHtmlEditor = _mainControl.GetType().GetField("_htmlEditor", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                    if (_fiHtmlEditor != null)
                    {

                        object _htmlEditor = _fiHtmlEditor.GetValue(_mainControl);
                        if (_htmlEditor != null)
                        {
                            PropertyInfo _pinfEditBody = _htmlEditor.GetType().GetProperty("Body");
                            if (_pinfEditBody != null && _pinfEditBody.CanRead)
                            {
                                // The cast expects Body to return a string; any other type throws,
                                // is caught below and leaves the result "".
                                strText = (string)_pinfEditBody.GetValue(_htmlEditor, null);
                            }


                        }

                    }
                }
            }
            catch (Exception)
            {

            }

            return strText;
            
        }

        

        public Control GetMainEditorControl()
        {
            Control _target = null;
            Form _mf =  GetMainForm();
            if (_mf != null)
            {
                foreach (Control item in _mf.Controls)
                {
                    // First pass matches on the runtime type name suffix, ignoring case, and keeps
                    // the first matching top-level control.
                    if (item != null && item.GetType().ToString().EndsWith("PostEditorMainControl", StringComparison.InvariantCultureIgnoreCase))
                    {
                        _target = item;
                        break;
                    }
                }

                if (_target == null)
                {
                    foreach (Control item in _mf.Controls)
                    {
                        // Second pass matches the control's Name instead of its type.
                        if (item != null && item.Name.EndsWith("PostEditorMainControl", StringComparison.InvariantCultureIgnoreCase))
                        {
                            _target = item;
                            break;
                        }
                    }
                }

                if (_target == null)
                {
                    // Third try reads a private form field directly; "as Control" gives null if it
                    // holds another type.
                    FieldInfo _fiMainControl = _mf.GetType().GetField("_postEditorMainControl", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                    if (_fiMainControl != null)
                    {
                        _target = _fiMainControl.GetValue(_mf) as Control;
                    }
                }

                if (_target == null)
                {
                    // Last fallback searches from the form's window handle.
                    _target =
                        WLWPluginBase.Win32.Win32EnumWindows
                        .getPostEditorMainControlFromHandleRecursive(_mf.Handle);
                }
                
                
            }
            // Null when no open form exists.
            return _target;
        }

        

        private Form GetMainForm()
        {
            Form _activeForm = null;
            // With no open forms this returns null.
            if (Application.OpenForms.Count > 0)
            {
                foreach (Form item in Application.OpenForms)
                {
                    if (item.GetType().ToString().EndsWith("PostEditorForm", StringComparison.InvariantCultureIgnoreCase))
                    {
                        _activeForm = item;
                        break;
                    }
                }

                if (_activeForm == null)
                {
                    foreach (Form item in Application.OpenForms)
                    {
                        // Second pass matches the form Name rather than its type name.
                        if (item.Name.EndsWith("ApplicationForm", StringComparison.InvariantCultureIgnoreCase))
                        {
                            _activeForm = item;
                            break;
                        }
                    }
                }

                // With any form open, a form is always returned, even an unrelated one.
                if (_activeForm == null)
                {
                    //Another try, it will be the first element
                    _activeForm = Application.OpenForms[0];
                }
            }

            return _activeForm;
        }

    }
}
