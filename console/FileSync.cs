/*
 * Updates files in a target directory from same-named copies found in a list of source
 * directories. Main parses the arguments into the static cl. DoFileSync then loads the source
 * paths from the file named by the PathList key through GetSourcePathList, and uses the optional
 * TargetPath key, which defaults to the current directory. Each target file is compared against
 * every source in list order, and it is replaced when a source copy is newer.
 */
using System;
using System.Collections;
using System.IO;
using System.Text;
using Polaris.ETFCA.Utility;

namespace FileSync
{

	class FileSync
	{
		[STAThread]
		static void Main(string[] args)
		{
			// This must run before DoFileSync, which only reads the parsed key-value table.
			cl.ParseCommandLineParameter(args);
			FileSync fs = new FileSync();
			fs.DoFileSync(cl);
		}

		public void DoFileSync (Polaris.ETFCA.Utility.CommandLine cl)
		{
			string PathList = "";
			if (cl.cmdLineKeyValue.ContainsKey("PathList")) {
				PathList = (string)cl.cmdLineKeyValue["PathList"];
			}
			else {
				Console.WriteLine("未指定來源路徑清單");
				return;
			}
			ArrayList pathArry = GetSourcePathList(PathList);
			if (pathArry.Count <= 0) {
				Console.WriteLine("指定的檔案中沒有來源路徑");
				return;
			}
			string srctype = "*.*";
			string dst = Environment.CurrentDirectory;	//	原本的位置
			if (cl.cmdLineKeyValue.ContainsKey("TargetPath")) {
				dst = (string)cl.cmdLineKeyValue["TargetPath"];
			}
			Console.WriteLine ("檢查目標 " + dst);
			// Only files directly in the target are checked, so a file that exists only in a
			// source is never added.
			string [] localfiles = Directory.GetFiles (dst, srctype);
			foreach (string localfile in localfiles) {
				FileInfo fLocalInfo = new FileInfo (localfile);
				string fname = Path.GetFileName (localfile);
				Console.WriteLine ("檢查檔案 " + fname);
				foreach (string path in pathArry) {
					string remotefile = Path.Combine (path, fname);
					try {
						// A missing source file reports a LastWriteTime far in the past, so it
						// never counts as newer.
						FileInfo fRemoteInfo = new FileInfo (remotefile);
						// A newer copy in any source overwrites the local file, and later sources
						// are compared against the copied file's time, so the newest copy wins.
						if (fRemoteInfo.LastWriteTime > fLocalInfo.LastWriteTime) {
							File.Copy (remotefile, localfile, true);
							fLocalInfo.Refresh ();
							Console.WriteLine ( "複製 " + remotefile);
						}
					} 
					catch {
					}
				}
			}
		}

		/// <summary>
		/// 從路徑清單檔案中讀回需要搜尋來源的路徑
		/// </summary>
		/// <param name="filename">路徑清單檔案名稱, 須包含完整路徑, ex. "c:\\SourcePath.txt"</param>
		/// <returns></returns>
		protected ArrayList GetSourcePathList(string filename)
		{
			ArrayList srcDirs = new ArrayList();	//	放來源路徑清單。
			StreamReader fs = null;
			try {
				//	讀取路徑清單檔案到 srcDirs 中，每一行都是一個路徑。
				fs = new StreamReader(filename, System.Text.Encoding.Default);
				string line = "";
				// Every line is kept as a path, blank ones included; for a blank line Path.Combine
				// returns just the file name, which resolves against the current directory.
				while ((line = fs.ReadLine()) != null) {
					srcDirs.Add (line);
				}
				return srcDirs;
			}
			catch (Exception e) {
				Console.WriteLine (e.Message);
				return srcDirs;
			}
			finally {
				if (fs != null) {
					fs.Close ();
				}
			}
		}

		protected static Polaris.ETFCA.Utility.CommandLine cl
			= new Polaris.ETFCA.Utility.CommandLine ();
	}
}
