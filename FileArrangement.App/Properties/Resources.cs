/*
 * Reads the toolbar icons from the assembly's embedded resource set named
 * "FileArrangement.App.Properties.Resources". Each property does a new lookup by its own name on
 * every read and casts the result to Icon.
 */
using System.Drawing;
using System.Resources;

namespace FileArrangement.App.Properties
{
    /// <summary>
    /// ツールバーのアイコン。Resources.resx から読み込む。
    /// </summary>
    internal static class Resources
    {
        /// <summary>
        /// The base name must match the embedded .resources name exactly; otherwise the first
        /// lookup throws MissingManifestResourceException.
        /// </summary>
        private static readonly ResourceManager ResourceManager = new ResourceManager("FileArrangement.App.Properties.Resources", typeof(Resources).Assembly);

        private static Icon GetIcon(string name)
        {
            // A missing name gives null from GetObject and so a null icon; a resource that is not
            // an Icon throws InvalidCastException here.
            return (Icon)ResourceManager.GetObject(name);
        }

        internal static Icon note_l_b { get { return GetIcon("note_l_b"); } }
        internal static Icon note_l_g { get { return GetIcon("note_l_g"); } }
        internal static Icon copy_b { get { return GetIcon("copy_b"); } }
        internal static Icon cut_b { get { return GetIcon("cut_b"); } }
        internal static Icon paste_bl_1_b { get { return GetIcon("paste_bl_1_b"); } }
        internal static Icon file_new_b { get { return GetIcon("file_new_b"); } }
        internal static Icon file_pen_b { get { return GetIcon("file_pen_b"); } }
        internal static Icon delete_b { get { return GetIcon("delete_b"); } }
        internal static Icon undo_b { get { return GetIcon("undo_b"); } }
        internal static Icon arrow_normal_up_b { get { return GetIcon("arrow_normal_up_b"); } }
        internal static Icon arrow_normal_down_b { get { return GetIcon("arrow_normal_down_b"); } }
    }
}
