/*
 * Gives tests the private fields, private handlers and nested controls of a form through
 * reflection and recursive control walks, so they can act on a form as a user would without the
 * form exposing any of them. It also supplies the shared RuleSets path and a fresh temp folder for
 * each caller.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace FileArrangement.App.Tests
{
    /// <summary>Reaches the controls and handlers of a form the way a user's clicks do.</summary>
    public static class Window
    {
        public static T Field<T>(object form, string name)
        {
            // GetField returns null for a missing or renamed field, so a wrong name ends in a
            // NullReferenceException and not a clear message.
            return (T)form.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        public static object Call(object target, string name, params object[] arguments)
        {
            // The overload is matched on the runtime types of the arguments, so a null argument
            // throws in GetType before any method is looked up.
            return target.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance, null, arguments.Select(a => a.GetType()).ToArray(), null).Invoke(target, arguments);
        }

        /// <summary>
        /// Searches only the top-level Items of each ToolStrip, depth first, and clicks the first
        /// item whose text matches exactly.
        /// </summary>
        public static void ClickButton(Control parent, string text)
        {
            foreach (ToolStrip strip in All<ToolStrip>(parent))
            {
                foreach (ToolStripItem item in strip.Items)
                {
                    if (item.Text == text)
                    {
                        item.PerformClick();
                        return;
                    }
                }
            }
            throw new ArgumentException(text);
        }

        /// <summary>
        /// Yields in pre-order, a control before its descendants, and it also searches inside
        /// controls that matched.
        /// </summary>
        public static System.Collections.Generic.IEnumerable<T> All<T>(Control parent) where T : Control
        {
            foreach (Control child in parent.Controls)
            {
                if (child is T) yield return (T)child;
                foreach (T found in All<T>(child)) yield return found;
            }
        }

        public static string RuleSetsDirectory
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RuleSets"); }
        }

        public static string TempDirectory()
        {
            // The "N" format gives 32 hex digits with no dashes, so every call gets a new folder
            // name.
            string path = Path.Combine(Path.GetTempPath(), "fa-app-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(path);
            return path;
        }
    }
}
