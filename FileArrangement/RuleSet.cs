/*
 * A named group of rules with the source folders they scan and a TargetEntry that chooses
 * top-level-only or recursive scanning. The list getters lazily create empty lists. Clone copies
 * the source paths into a new list and clones each rule, so a copy can be edited independently.
 */
using System;
using System.Collections.Generic;

namespace FileArrangement
{
	[Serializable]
	public class RuleSet
	{
		private string NameStore = null;

		private List<Rule> RulesStore = null;

		private List<string> SourceDirectoriesStore = null;

		/// <summary>
		/// default(TargetEntry) is Files, the first enum member, so a new rule set scans only
		/// top-level files.
		/// </summary>
		private TargetEntry TargetEntryStore = default(TargetEntry);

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

		public TargetEntry TargetEntry
		{
			get
			{
				return TargetEntryStore;
			}
			set
			{
				TargetEntryStore = value;
			}
		}

		public List<string> SourceDirectories
		{
			get
			{
				if (SourceDirectoriesStore == null)
				{
					SourceDirectoriesStore = new List<string>();
				}
				return SourceDirectoriesStore;
			}
			set
			{
				SourceDirectoriesStore = value;
			}
		}

		public List<Rule> Rules
		{
			get
			{
				if (RulesStore == null)
				{
					RulesStore = new List<Rule>();
				}
				return RulesStore;
			}
			set
			{
				RulesStore = value;
			}
		}

		public RuleSet Clone()
		{
			RuleSet clone = new RuleSet();
			clone.Name = Name;
			// TargetEntry is an enum, so assignment copies the value.
			clone.TargetEntry = TargetEntry;
			clone.SourceDirectories.AddRange(SourceDirectories);

			foreach (Rule rule in Rules)
			{
				clone.Rules.Add(rule.Clone());
			}
			return clone;
		}

		public override string ToString()
		{
			return Name;
		}
	}
}
