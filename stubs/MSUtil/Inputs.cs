// Stands in for Microsoft Log Parser 2.2's COM library (MSUtil), which runs on Windows only.
// The inputs a query reads: an input plug-in object, driven through the members a plug-in
// implements, or one of the plain text formats CSV, TSV, TEXTLINE, W3C and IISW3C.

using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Text;
using System.Text.RegularExpressions;

namespace MSUtil
{
	internal abstract class Input
	{
		// The field type numbers that an input plug-in's GetFieldType returns.
		internal const int INTEGER = 1, REAL = 2, STRING = 3, TIMESTAMP = 4;

		internal string[] Names = new string[0];
		internal int[] Types = new int[0];

		/// <summary>Fills values with the next record; false at the end of the input.</summary>
		internal abstract bool Read(object[] values);
		internal abstract void Close(bool abort);

		internal static Input Open(object format, string[] from)
		{
			if (format == null) { throw new ArgumentException("No input format given"); }
			if (format is COMCSVInputContextClassClass) { return new TextInput("CSV", Files(from, null)); }
			if (format is COMTSVInputContextClassClass) { return new TextInput("TSV", Files(from, null)); }
			if (format is COMTextLineInputContextClassClass) { return new TextInput("TEXTLINE", Files(from, null)); }
			if (format is COMW3CInputContextClassClass) { return new TextInput("W3C", Files(from, null)); }
			COMIISW3CInputContextClassClass iisw3c = format as COMIISW3CInputContextClassClass;
			if (iisw3c != null) { return new TextInput("W3C", Files(from, iisw3c.minDateMod)); }
			if (format.GetType().GetMethod("OpenInput") != null) { return new PluginInput(format, string.Join(",", from)); }
			throw new NotSupportedException(string.Format("The {0} input format is not supported here: only CSV, TSV, TEXTLINE, W3C, IISW3C and input plug-ins are", FormatName(format)));
		}

		internal static string FormatName(object format)
		{
			return Regex.Replace(format.GetType().Name, "^COM|(In|Out)putContextClassClass$", "");
		}

		/// <summary>
		/// The files named in FROM, with * and ? in a file name matched in its folder. A named file
		/// that does not exist fails; files modified before minDateMod are left out.
		/// </summary>
		private static List<string> Files(string[] from, string minDateMod)
		{
			List<string> files = new List<string>();
			foreach (string entry in from)
			{
				string name = Path.GetFileName(entry);
				if (name.IndexOfAny(new char[] { '*', '?' }) >= 0)
				{
					string folder = Path.GetDirectoryName(entry);
					string[] found = Directory.GetFiles(folder == "" ? "." : folder, name);
					Array.Sort(found, StringComparer.Ordinal);
					files.AddRange(found);
				}
				else if (File.Exists(entry))
				{
					files.Add(entry);
				}
				else
				{
					throw new FileNotFoundException(string.Format("Cannot open '{0}': the file does not exist", entry), entry);
				}
			}
			if (!string.IsNullOrEmpty(minDateMod))
			{
				DateTime min = DateTime.Parse(minDateMod, CultureInfo.InvariantCulture);
				files.RemoveAll(f => File.GetLastWriteTime(f) < min);
			}
			return files;
		}
	}

	/// <summary>
	/// An input plug-in object. Its interface is internal to its own assembly, so its members are
	/// called by name.
	/// </summary>
	internal sealed class PluginInput : Input
	{
		private readonly object _plugin;

		internal PluginInput(object plugin, string from)
		{
			_plugin = plugin;
			Call("OpenInput", from);
			int count = (int)Call("GetFieldCount");
			Names = new string[count];
			Types = new int[count];
			for (int i = 0; i < count; i++)
			{
				Names[i] = (string)Call("GetFieldName", i);
				Types[i] = (int)Call("GetFieldType", i);
			}
		}

		private object Call(string member, params object[] args)
		{
			try
			{
				return _plugin.GetType().GetMethod(member).Invoke(_plugin, args);
			}
			catch (TargetInvocationException e)
			{
				ExceptionDispatchInfo.Capture(e.InnerException).Throw();
				throw;
			}
		}

		internal override bool Read(object[] values)
		{
			if (!(bool)Call("ReadRecord")) { return false; }
			for (int i = 0; i < values.Length; i++) { values[i] = Call("GetValue", i); }
			return true;
		}

		internal override void Close(bool abort)
		{
			Call("CloseInput", abort);
		}
	}

	/// <summary>
	/// CSV and TSV (a header line names the fields), TEXTLINE (one field, Text) and W3C (the
	/// #Fields: directive names the space-separated fields, other # lines are skipped, "-" is null).
	/// Each field is typed from its values in the first records: integer, real, timestamp, else
	/// string. A later value that does not fit its field's type comes back null.
	/// </summary>
	internal sealed class TextInput : Input
	{
		private const int TypedFromRecords = 100;
		private static readonly string[] TimestampFormats = { "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd", "HH:mm:ss.FFFFFFF" };

		private readonly string _format;
		private readonly IEnumerator<string[]> _records;
		private readonly Queue<string[]> _first = new Queue<string[]>();

		internal TextInput(string format, List<string> files)
		{
			_format = format;
			if (format == "TEXTLINE") { Names = new string[] { "Text" }; }
			_records = Records(files).GetEnumerator();
			while (_first.Count < TypedFromRecords && _records.MoveNext()) { _first.Enqueue(_records.Current); }
			Types = new int[Names.Length];
			for (int i = 0; i < Types.Length; i++)
			{
				List<string> present = _first.Select(r => i < r.Length ? r[i] : null).Where(v => !string.IsNullOrEmpty(v)).ToList();
				Types[i] = format == "TEXTLINE" || present.Count == 0 ? STRING
					: new int[] { INTEGER, REAL, TIMESTAMP, STRING }.First(t => present.All(v => Parse(v, t) != null));
			}
		}

		private IEnumerable<string[]> Records(List<string> files)
		{
			foreach (string file in files)
			{
				using (StreamReader reader = new StreamReader(new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), true))
				{
					bool header = _format == "CSV" || _format == "TSV";
					for (string line = reader.ReadLine(); line != null; line = reader.ReadLine())
					{
						if (_format != "TEXTLINE" && line.Trim().Length == 0) { continue; }
						if (_format == "W3C" && line.StartsWith("#"))
						{
							if (line.StartsWith("#Fields:") && Names.Length == 0) { Names = line.Substring(8).Trim().Split(' '); }
							continue;
						}
						string[] values =
							_format == "CSV" ? SplitCsv(line, reader)
							: _format == "TSV" ? line.Split('\t')
							: _format == "W3C" ? Array.ConvertAll(line.Split(' '), v => v == "-" ? null : v)
							: new string[] { line };
						if (header)
						{
							// Every file starts with a header line; the first file's names the fields.
							header = false;
							if (Names.Length == 0) { Names = values; }
							continue;
						}
						yield return values;
					}
				}
			}
		}

		/// <summary>Splits a CSV line; a quoted field may hold commas, "" and line breaks.</summary>
		private static string[] SplitCsv(string line, TextReader reader)
		{
			List<string> values = new List<string>();
			StringBuilder value = new StringBuilder();
			bool quoted = false;
			for (int i = 0; ; i++)
			{
				if (i == line.Length)
				{
					string next = quoted ? reader.ReadLine() : null;
					if (next == null) { break; }
					value.Append("\r\n");
					line = next;
					i = -1;
				}
				else if (line[i] == '"' && quoted && i + 1 < line.Length && line[i + 1] == '"') { value.Append('"'); i++; }
				else if (line[i] == '"') { quoted = !quoted; }
				else if (line[i] == ',' && !quoted) { values.Add(value.ToString()); value.Clear(); }
				else { value.Append(line[i]); }
			}
			values.Add(value.ToString());
			return values.ToArray();
		}

		/// <summary>The value as the given type, or null if it is not one. A time alone is dated 1 January 2000.</summary>
		private static object Parse(string text, int type)
		{
			switch (type)
			{
				case INTEGER:
					long integer;
					return long.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, out integer) ? (object)integer : null;
				case REAL:
					double real;
					return double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out real) ? (object)real : null;
				case TIMESTAMP:
					DateTime time;
					if (!DateTime.TryParseExact(text, TimestampFormats, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, out time)) { return null; }
					return time.Date == DateTime.MinValue ? new DateTime(2000, 1, 1).Add(time.TimeOfDay) : time;
				default:
					return text;
			}
		}

		internal override bool Read(object[] values)
		{
			string[] record;
			if (_first.Count > 0) { record = _first.Dequeue(); }
			else if (_records.MoveNext()) { record = _records.Current; }
			else { return false; }
			for (int i = 0; i < values.Length; i++)
			{
				string text = i < record.Length ? record[i] : null;
				values[i] = string.IsNullOrEmpty(text) ? null : Parse(text, Types[i]);
			}
			return true;
		}

		internal override void Close(bool abort)
		{
			_records.Dispose();
		}
	}
}
