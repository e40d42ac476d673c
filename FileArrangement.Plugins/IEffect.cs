/*
 * Contract for an effect that gets a callback at each rule and file stage and must be copyable
 * through Clone.
 */
namespace FileArrangement.Plugins {
	/// <summary>
	/// エフェクトを提供するインターフェースを表します。
	/// </summary>
	public interface IEffect {
		void RunningWithRule( RunningWithRuleArguments arguments );
		void RanWithRule( RanWithRuleArguments arguments );
		void RunningWithFile( RunningWithFileArguments arguments );
		void ConditionMatching( ConditionMatchingArguments arguments );
		void RanWithFile( RanWithFileArguments arguments );

		IEffect Clone();
	}
}
