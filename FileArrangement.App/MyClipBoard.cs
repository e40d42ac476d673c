/*
 * Holds one shared copy-and-paste value. When it is empty or set to null, reading it stores and
 * returns a fresh plain object instead.
 */
using System.Windows.Forms;

namespace FileArrangement.App
{
    public class MyClipBoard
    {
        private object ValueStore;

        public object Value
        {
            get
            {
                if (ValueStore == null) { ValueStore = new object(); }
                return ValueStore;
            }
            set { ValueStore = value; }
        }
    }
}
