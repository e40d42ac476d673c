/*
 * Line-based message sink; each implementer decides where a line goes.
 */
namespace Velnelia {
	public interface IMessageOutput {
		void WriteLine(string message);
	}
}
