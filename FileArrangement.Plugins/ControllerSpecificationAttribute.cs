/*
 * Marks a class, struct or enum with the Type of its controller. A null type is refused with
 * ArgumentNullException.
 */
using System;

namespace FileArrangement.Plugins {
	[AttributeUsage( AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum )]
	public class ControllerSpecificationAttribute : Attribute {
		public ControllerSpecificationAttribute( Type controller ) {
			if ( controller == null ) {
				throw new ArgumentNullException( "controller" );
			}

			this.Controller = controller;
		}

		public Type Controller { get; private set; }
	}
}
