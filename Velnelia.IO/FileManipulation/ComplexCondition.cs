/*
 * Base for conditions that hold an ordered list of child conditions and are conditions themselves,
 * so they nest into trees.
 */
namespace Velnelia.IO.FileManipulation {
	using System;
	using System.Collections.ObjectModel;

	[Serializable]
	public abstract class ComplexCondition: Collection<ICondition>, ICondition {
		public abstract bool IsMatch(MatchArguments arguments);
		public abstract ICondition Clone();

		protected ComplexCondition() {
		}
	}
}
