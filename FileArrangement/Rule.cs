/*
 * A single arrangement rule: a condition, a destination folder, an optional fixed new name and a
 * list of effects. Every getter lazily replaces null with a default, so callers never see null.
 * Strings become empty, Condition becomes a new AndCondition and Effects becomes an empty list.
 * Clone copies the condition and each effect through their own Clone methods, so editing a clone
 * leaves the original unchanged.
 */
using System;
using System.Collections.Generic;
using FileArrangement.Plugins;

namespace FileArrangement
{
	[Serializable]
	public class Rule
	{
		private Velnelia.IO.FileManipulation.ICondition ConditionStore = null;

		private string DestinationStore = null;

		private List<IEffect> EffectsStore = null;

		private string NameStore = null;

		private string NewNamePatternStore = null;

		public string Name
		{
			get
			{
				if (NameStore == null)
				{
					NameStore = string.Empty;
				}
				return NameStore;
			}
			set
			{
				NameStore = value;
			}
		}

		public string Destination
		{
			get
			{
				if (DestinationStore == null)
				{
					DestinationStore = string.Empty;
				}
				return DestinationStore;
			}
			set
			{
				DestinationStore = value;
			}
		}

		public Velnelia.IO.FileManipulation.ICondition Condition
		{
			get
			{
				if (ConditionStore == null)
				{
					ConditionStore = new Velnelia.IO.FileManipulation.AndCondition();
				}
				return ConditionStore;
			}
			set
			{
				ConditionStore = value;
			}
		}

		public List<IEffect> Effects
		{
			get
			{
				if (EffectsStore == null)
				{
					EffectsStore = new List<IEffect>();
				}
				return EffectsStore;
			}
			set
			{
				EffectsStore = value;
			}
		}

		public string NewNamePattern
		{
			get
			{
				if (NewNamePatternStore == null)
				{
					NewNamePatternStore = string.Empty;
				}
				return NewNamePatternStore;
			}
			set
			{
				NewNamePatternStore = value;
			}
		}

		/// <summary>
		/// Trims only Name and Destination. NewNamePattern is left as it is.
		/// </summary>
		public void Adjust()
		{
			Name = Name.Trim();
			Destination = Destination.Trim();
		}

		/// <summary>
		/// Only Destination is checked: a blank or whitespace-only destination makes the rule
		/// invalid, and nothing else is validated.
		/// </summary>
		public bool IsValid()
		{
			if (Destination.Trim() == string.Empty)
			{
				return false;
			}
			return true;
		}

		public Rule Clone()
		{
			Rule clone = new Rule();
			clone.Name = Name;
			clone.Destination = Destination;
			clone.NewNamePattern = NewNamePattern;
			// Reading Condition here creates the default AndCondition on the original if it was
			// still null.
			clone.Condition = Condition.Clone();

			foreach (IEffect effect in Effects)
			{
				clone.Effects.Add(effect.Clone());
			}
			return clone;
		}

		/// <summary>
		/// Returns Name, so converting a rule to a string gives its name, which may be empty.
		/// </summary>
		public override string ToString()
		{
			return Name;
		}
	}
}
