/*
 * Tests FileSync end to end by running FileSync.exe under mono, then checking the files it leaves
 * in a target folder and the text it prints.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using Xunit;

public class FileSyncTests
{
	// Runs the program with mono, as its users do, and returns what it printed.
	static string Run (params string[] args)
	{
		string exe = Path.Combine (AppDomain.CurrentDomain.BaseDirectory, "FileSync.exe");
		var start = new ProcessStartInfo ("mono", "\"" + exe + "\" " + string.Join (" ", args)) {
			UseShellExecute = false, RedirectStandardOutput = true, StandardOutputEncoding = Encoding.UTF8
		};
		// Requests UTF-8 output to match the StandardOutputEncoding used to read it, so the
		// non-ASCII text the tests look for decodes intact.
		start.EnvironmentVariables["LANG"] = "C.UTF-8";
		using (Process program = Process.Start (start)) {
			// Reading all output before WaitForExit keeps a full output pipe from stalling the
			// child.
			string output = program.StandardOutput.ReadToEnd ();
			program.WaitForExit ();
			return output;
		}
	}

	static string NewFile (string folder, string name, DateTime written)
	{
		Directory.CreateDirectory (folder);
		string path = Path.Combine (folder, name);
		// Each file holds its own folder path, so a target file's text shows which folder it came
		// from.
		File.WriteAllText (path, folder);
		File.SetLastWriteTime (path, written);
		return path;
	}

	[Fact]
	public void NewerSourceCopyReplacesTheTargetFileAndOlderDoesNot ()
	{
		string root = Path.Combine (Path.GetTempPath (), Guid.NewGuid ().ToString ("N"));
		string target = Path.Combine (root, "target"), older = Path.Combine (root, "older"), newer = Path.Combine (root, "newer"), newest = Path.Combine (root, "newest");
		DateTime now = DateTime.Now;
		NewFile (target, "a.txt", now.AddHours (-1));
		NewFile (target, "b.txt", now.AddHours (-1));
		NewFile (newer, "a.txt", now);
		string copied = NewFile (newest, "a.txt", now.AddHours (1));
		NewFile (older, "b.txt", now.AddHours (-2));
		string list = Path.Combine (root, "sources.txt");
		// a.txt: newest (now+1h) beats newer (now) and target (now-1h), so newest wins. b.txt:
		// older (now-2h) predates target (now-1h), so target keeps its own.
		File.WriteAllLines (list, new[] { newest, older, newer });

		string output = Run ("/PathList=" + list, "/TargetPath=" + target);

		Assert.Equal (newest, File.ReadAllText (Path.Combine (target, "a.txt")));
		Assert.Equal (target, File.ReadAllText (Path.Combine (target, "b.txt")));
		Assert.Contains ("複製 " + copied, output);
	}

	[Fact]
	public void MissingPathListIsReported ()
	{
		// Runs with no arguments at all.
		Assert.Contains ("未指定來源路徑清單", Run ());
	}
}
