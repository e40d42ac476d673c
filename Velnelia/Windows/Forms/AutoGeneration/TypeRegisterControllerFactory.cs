namespace Velnelia.Windows.Forms.AutoGeneration {
	using System;

	/// <summary>
	/// 登録した型のオブジェクトに、登録したコントローラ型を (object target) コンストラクタで作る。
	/// </summary>
	public class TypeRegisterControllerFactory: ControllerFactory {
		private readonly Type TargetType;
		private readonly Type ControllerType;

		public TypeRegisterControllerFactory(Type targetType, Type controllerType) {
			this.TargetType = targetType;
			this.ControllerType = controllerType;
		}

		protected override bool IsTarget(object target) {
			// IsInstanceOfType also accepts subclasses and implementers of TargetType; a null
			// target gives false and moves on to the next factory.
			return this.TargetType.IsInstanceOfType(target);
		}

		protected override Controller DoCreate(object target) {
			// ControllerType needs a public constructor taking the target as its one argument,
			// such as (object target); otherwise CreateInstance throws MissingMethodException.
			return (Controller) Activator.CreateInstance(this.ControllerType, target);
		}
	}
}
