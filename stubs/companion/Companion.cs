// Stand-in for the companion program, which can't be had here. The viewer (MainForm.OpenInCompanionProgram, ribbon 35100)
// finds it through the machine-wide registry (AppUtilities.InstalledExecutablePath: a key naming the folder that holds
// the installed program file), starts it with the document's extra data written to a file, and waits for a file
// beside that one that holds the companion's window handle, which it keeps to bring the companion forward later.
//
// What it does, run as the viewer runs it: it takes the data file from its command line (the viewer puts a prefix
// before the path: the file is the end of the command line that names an existing file), writes the handle file,
// and shows a window with the data file's path and size until it is closed. Its window handle is its process id:
// that is the convention of the Win32 stand-in (stubs/win32), whose IsWindow looks the id up in /proc.
//
//   CompanionStandIn.exe --register [folder]   installs a copy under the installed name in folder (default: beside
//                                              this file) and registers that folder where the viewer looks
//   CompanionStandIn.exe --unregister          removes the registration
//
// The viewer names the key, the value, the program file and the handle file's suffix with hidden strings
// (StringPool ids 57413, 59503, 60947 and 61425); StringPool gives a hidden string as its id's digits, and so
// do these constants.
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;

namespace CompanionStandIn
{
	public static class Companion
	{
		public const string RegistryKey = "57413";
		public const string FolderValue = "59503";
		public const string InstalledName = "60947";
		public const string HandleFileSuffix = "61425";

		[STAThread]
		public static int Main(string[] args)
		{
			if (args.Length > 0 && args[0] == "--register")
			{
				Console.WriteLine(Register(args.Length > 1 ? args[1] : Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)));
				return 0;
			}
			if (args.Length > 0 && args[0] == "--unregister")
			{
				Unregister();
				return 0;
			}

			string dataFile = FindDataFile(string.Join(" ", args));
			string text = "Started without a document.";
			if (dataFile != null)
			{
				text = "Document data: " + dataFile + Environment.NewLine + new FileInfo(dataFile).Length + " bytes" +
					Environment.NewLine + "Process id (window handle): " + Process.GetCurrentProcess().Id;
				WriteHandleFile(dataFile + HandleFileSuffix, Process.GetCurrentProcess().Id);
			}

			Application.EnableVisualStyles();
			Application.Run(MakeWindow(text));
			return 0;
		}

		// Copies this program into folder under the installed name and registers the folder; returns the copy's path.
		public static string Register(string folder)
		{
			Directory.CreateDirectory(folder);
			string installed = Path.Combine(folder, InstalledName);
			File.Copy(Assembly.GetExecutingAssembly().Location, installed, true);
			using (RegistryKey key = Registry.LocalMachine.CreateSubKey(RegistryKey))
				key.SetValue(FolderValue, folder);
			return installed;
		}

		public static void Unregister()
		{
			Registry.LocalMachine.DeleteSubKeyTree(RegistryKey, false);
		}

		// The end of the command line that names an existing file (the viewer writes a prefix before the path).
		static string FindDataFile(string commandLine)
		{
			for (int i = 0; i < commandLine.Length; i++)
			{
				string candidate = commandLine.Substring(i);
				if (Path.IsPathRooted(candidate) && File.Exists(candidate))
					return candidate;
			}
			return null;
		}

		// The handle as 4 bytes (Int32, little-endian), written whole: the viewer reads the file as soon as it exists.
		static void WriteHandleFile(string path, int handle)
		{
			string partial = path + ".partial";
			File.WriteAllBytes(partial, BitConverter.GetBytes(handle));
			if (File.Exists(path))
				File.Delete(path);
			File.Move(partial, path);
		}

		static Form MakeWindow(string text)
		{
			var window = new Form
			{
				Text = "Companion (stand-in)",
				ClientSize = new Size(560, 120),
				StartPosition = FormStartPosition.CenterScreen,
			};
			var label = new Label
			{
				Dock = DockStyle.Fill,
				Padding = new Padding(12),
				Text = text,
			};
			window.Controls.Add(label);
			return window;
		}
	}
}
