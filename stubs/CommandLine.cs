// Stand-in for Polaris.ETFCA.Utility.CommandLine, a utility library that can't be had: only the
// two members FileSync.cs calls.
using System.Collections;

namespace Polaris.ETFCA.Utility
{
	public class CommandLine
	{
		public Hashtable cmdLineKeyValue = new Hashtable ();

		// Puts each argument of the form /Name=Value into cmdLineKeyValue as Name to Value.
		public void ParseCommandLineParameter (string[] args)
		{
			foreach (string arg in args) {
				int equals = arg.IndexOf ('=');
				if (arg.StartsWith ("/") && equals > 1) {
					cmdLineKeyValue[arg.Substring (1, equals - 1)] = arg.Substring (equals + 1);
				}
			}
		}
	}
}
