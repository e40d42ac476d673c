/*
 * Plugin contract with only Load and UnLoad hooks.
 */
namespace FileArrangement.Plugins {
	public interface IGeneral {
		void Load();
		void UnLoad();
	}
}
