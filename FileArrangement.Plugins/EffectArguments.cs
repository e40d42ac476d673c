/*
 * Base of each effect argument object. It holds the message output, which must not be null, and
 * whether this is a preview run.
 */
using System;
using Velnelia;

namespace FileArrangement.Plugins {
	public abstract class EffectArguments {
		protected EffectArguments( IMessageOutput output, bool previewMode ) {
			if ( output == null ) {
				throw new ArgumentNullException( "output" );
			}

			this.Output = output;
			this.PreviewMode = previewMode;
		}

		public IMessageOutput Output { get; private set; }
		public bool PreviewMode { get; private set; }
	}
}
