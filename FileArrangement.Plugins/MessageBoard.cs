/*
 * Collects messages under a lock on its list. A reader copies and empties the list in one locked
 * step, so each message is returned once.
 */
using System.Collections.Generic;
using System.Linq;

namespace FileArrangement.Plugins {
	public class MessageBoard {
		public string[] GetAndClearMessages() {
			lock ( Messages ) {
				var dest = Messages.ToArray();
				Messages.Clear();
				return dest;
			}
		}

		public void AddMessages( params string[] messages ) {
			lock ( Messages ) {
				Messages.AddRange( messages );
			}
		}

		private readonly List<string> Messages = new List<string>();
	}
}
