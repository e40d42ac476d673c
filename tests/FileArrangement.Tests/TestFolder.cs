/*
 * Builds a throwaway folder with src and dst subfolders and makes one-rule rule sets that move
 * files from src to dst. It runs them in move or preview mode and sends output to a shared message
 * board that tests read back.
 */
using System;
using System.IO;
using FileArrangement;
using FileArrangement.Plugins;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.Tests
{
    /// <summary>A temporary folder with a source and a destination folder, and a runner over them.</summary>
    public sealed class TestFolder : IDisposable
    {
        /// <summary>
        /// A fresh GUID in the name gives each instance its own folder, so tests running in
        /// parallel don't share files.
        /// </summary>
        public readonly string Root = Path.Combine(Path.GetTempPath(), "fa-" + Guid.NewGuid().ToString("N"));
        public readonly MessageBoard Board = new MessageBoard();

        public TestFolder()
        {
            Directory.CreateDirectory(Source);
            Directory.CreateDirectory(Destination);
        }

        public string Source { get { return Path.Combine(Root, "src"); } }
        public string Destination { get { return Path.Combine(Root, "dst"); } }

        public string Write(string directory, string name, string text)
        {
            string path = Path.Combine(directory, name);
            // Creates any missing parent folders first, so a file can go into a subfolder that
            // doesn't exist yet.
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            File.WriteAllText(path, text);
            return path;
        }

        public RuleSet RuleSet(ICondition condition, string newNamePattern, params IEffect[] effects)
        {
            Rule rule = new Rule { Name = "rule", Destination = Destination, Condition = condition, NewNamePattern = newNamePattern };
            rule.Effects.AddRange(effects);
            RuleSet ruleSet = new RuleSet { Name = "set" };
            ruleSet.SourceDirectories.Add(Source);
            ruleSet.Rules.Add(rule);
            return ruleSet;
        }

        public RunResult Run(RuleSet ruleSet, bool preview = false)
        {
            MessageBoardOutput output = new MessageBoardOutput(Board);
            // Both modes write to the same Board, so messages from several runs pile up until
            // Messages is called.
            IRuleSetRunnerMode mode = preview ? (IRuleSetRunnerMode)new PreviewMode(output) : new MoveMode(output);
            return new RuleSetRunner(mode).Run(ruleSet);
        }

        public string Messages()
        {
            // Reading clears the board, so each call returns only the messages posted since the
            // previous call.
            return string.Join("\n", Board.GetAndClearMessages());
        }

        public void Dispose()
        {
            // The existence check lets Dispose run twice, and the recursive delete removes
            // everything written under Root.
            if (Directory.Exists(Root)) Directory.Delete(Root, true);
        }
    }
}
