/*
 * Contract for path tests that can be evaluated and copied independently.
 */
namespace Velnelia.IO.FileManipulation {

	public interface ICondition {
		bool IsMatch(MatchArguments arguments);
		ICondition Clone();
	}
}
