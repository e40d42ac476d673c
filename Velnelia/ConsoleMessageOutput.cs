/*
 * Writes each message as one line to standard output.
 */
namespace Velnelia {
	using System;

	public class ConsoleMessageOutput: IMessageOutput {
		public void WriteLine(string message) {
			Console.WriteLine(message);
		}
	}
}
