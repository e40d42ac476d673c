/*
 * Lets the Velnelia message output interface write to a MessageBoard, queuing each written line as
 * one message.
 */
using Velnelia;

namespace FileArrangement.Plugins {
	public class MessageBoardOutput : IMessageOutput {
		public MessageBoardOutput( MessageBoard messageBoard ) {
			this.MessageBoard = messageBoard;
		}

		private MessageBoard MessageBoard { get; set; }

		public void WriteLine( string message ) {
			this.MessageBoard.AddMessages( message );
		}
	}
}
