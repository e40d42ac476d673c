/*
 * Expands macros written as <name>. Before a file is handled, its destination directory is
 * rewritten, and at condition matching its new name is rewritten. Each value comes from the
 * subclass's Calculate.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace FileArrangement.Plugins {
	public abstract class MacroEffect : IEffect {
		public abstract IEffect Clone();

		protected abstract string Calculate( string macro, string sourcePath );

		protected abstract IEnumerable<string> GetMacros();

		public virtual void RunningWithRule( RunningWithRuleArguments arguments ) {
		}

		public virtual void RanWithRule( RanWithRuleArguments arguments ) {
		}

		public void RunningWithFile( RunningWithFileArguments arguments ) {
			// えふぇくと固有の初期化処理を呼ぶ。
			this.Prepare( arguments );
			arguments.DestinationDirectory = this.Replace( arguments.DestinationDirectory, arguments.Source );
		}

		public void ConditionMatching( ConditionMatchingArguments arguments ) {
			arguments.NewName = this.Replace( arguments.NewName, arguments.Source );
		}

		public virtual void RanWithFile( RanWithFileArguments arguments ) {
		}

		protected virtual void Prepare( RunningWithFileArguments arguments ) {
		}

		/// <summary>
		/// Macros are tried in GetMacros order, and each result feeds the next one. Calculate is
		/// called only for macros found in the text, so for "&lt;a&gt;.txt" only a is computed.
		/// </summary>
		private string Replace( string target, string source ) {
			foreach ( var macro in this.GetMacros() ) {
				var format = string.Format( "<{0}>", macro );
				if ( target.Contains( format ) ) {
					var replacement = this.Calculate( macro, source );
					target = target.Replace( format, replacement );
				}
			}
			return target;
		}
	}
}
