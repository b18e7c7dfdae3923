/*
 * Reads log files as rows of typed values for a host that drives it through the
 * ILogParserInputContext calls. OpenInput loads an XML config holding one line regex and the types
 * of its capture groups, then builds a MultiFileReader over a comma- or semicolon-separated input
 * list that may name wildcards, STDIN or .gz files. Each ReadRecord moves to the next line the
 * regex matches and fills Filename, RowNumber and one field per group. It then reads ahead,
 * gathering the following non-matching lines of the same file into Full Message and Exception, and
 * keeps the line that stopped it in _currLine for the next call. OpenInput must come before the
 * field and record calls, GetValue reads the record of the last true ReadRecord, and CloseInput
 * ends the input.
 */
using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
using System.Xml;
using System.Xml.Serialization;
using System.Text.RegularExpressions;
using System.IO.Compression;

namespace MSUtil.LogParser.InputFormats
{
	/// <summary>
	/// The marshaling attributes pass strings as BSTR, booleans as VARIANT_BOOL and values as
	/// VARIANT, so these signatures and the matching ones in Log4Net must stay in step.
	/// </summary>
	interface ILogParserInputContext
	{
		void OpenInput([MarshalAs(UnmanagedType.BStr)] string from);
		int GetFieldCount();
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetFieldName(int index);
		int GetFieldType(int index);
		[return: MarshalAs(UnmanagedType.VariantBool)]
		bool ReadRecord();
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetValue(int index);
		void CloseInput([MarshalAs(UnmanagedType.VariantBool)] bool abort);
	}

	/// <summary>
	/// AutoDual exposes the public members, including the option properties below, as a dual COM
	/// interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class Log4Net : ILogParserInputContext
	{
		/// <summary>
		/// These numbers are what GetFieldType reports for each column, so renumbering them changes
		/// the types the caller sees.
		/// </summary>
		internal enum FieldType
		{
			Integer = 1,
			Real = 2,
			String = 3,
			Timestamp = 4,
		}
		/// <summary>
		/// One output column: its name, its type, an optional parse format, and the value from the
		/// most recently parsed record.
		/// </summary>
		internal class Field
		{
			private string _name;
			private FieldType _type;
			private object _value;
			private string _format;

			/// <summary>
			/// A Timestamp field needs a format because ParseLine hands it to DateTime.ParseExact;
			/// the other types ignore the format.
			/// </summary>
			public Field(string name, FieldType type, string format)
			{
				if (type == FieldType.Timestamp && format == null) { throw new System.IO.InvalidDataException("Timestamp fields must specify a format attribute"); }
				_name = name;
				_type = type;
				_format = format;
			}

			/// <summary>
			/// The config enum is declared in another order (String is 0 there but FieldType.String
			/// is 3), so the type goes through ConfigType, which maps by name rather than by
			/// casting.
			/// </summary>
			public Field(string name, configFieldsFieldType type, string format)
			{
				if (type == configFieldsFieldType.Timestamp && format == null) { throw new System.IO.InvalidDataException("Timestamp fields must specify a format attribute"); }
				_name = name;
				ConfigType = type;
				_format = format;
			}

			public string Name
			{
				get { return _name; }
				set { _name = value; }
			}
			public FieldType Type
			{
				get { return _type; }
				set { _type = value; }
			}
			public string TypeName
			{
				get { return _type.ToString("G"); }
			}
			/// <summary>
			/// Write-only; a value outside the four listed cases leaves _type unchanged.
			/// </summary>
			public configFieldsFieldType ConfigType
			{
				set
				{
					switch (value)
					{
						case configFieldsFieldType.Integer:
							_type = FieldType.Integer;
							break;
						case configFieldsFieldType.Real:
							_type = FieldType.Real;
							break;
						case configFieldsFieldType.String:
							_type = FieldType.String;
							break;
						case configFieldsFieldType.Timestamp:
							_type = FieldType.Timestamp;
							break;
					}
				}
			}
			public int TypeNumber
			{
				get { return (int)_type; }
			}
			public object Value
			{
				get { return _value; }
				set { _value = value; }
			}
			public string Format
			{
				get { return _format; }
				set { _format = value; }
			}
			/// <summary>
			/// Used in the message of the exception ParseLine throws when a field fails to parse.
			/// </summary>
			public override string ToString()
			{
				return String.Format("Name: {0}\nType: {1}\nFormat: {2}", _name, _type.ToString("G"), _format);
			}
		}

		/// <summary>
		/// Presents an ordered list of inputs as one stream of lines, opening each input only when
		/// the previous one runs out and tracking the current file name and 1-based line number.
		/// </summary>
		internal class MultiFileReader
		{
			/// <summary>
			/// Splits the input list on a comma or semicolon with its surrounding whitespace; the
			/// lookahead skips a separator that lies inside a double-quoted name.
			/// </summary>
			private static Regex filesRegex = new Regex("\\s*[;,]\\s*(?!(?<=(?:^|[;,])\\s*\"(?:[^\"]|\"\"|\\\\\")*[;,]\\s*)(?:[^\"]|\"\"|\\\\\")*\"\\s*(?:[;,]|$))");
			/// <summary>
			/// Strips whitespace and the enclosing double quotes from each entry after the split.
			/// </summary>
			private static char[] trimChars = new char[] { ' ', '\t', '\r', '\n', '\"'};

			private Queue<string> _files;
			private TextReader _currStream;
			private string _currLine;
			private int _currLineNum;
			private string _currFileName;

			/// <summary>
			/// Resolves every entry up front: wildcard entries expand to the files that exist now,
			/// STDIN is kept as a name, and other entries become absolute paths against the current
			/// directory without any check that they exist.
			/// </summary>
			internal MultiFileReader(string from)
			{
				_files = new Queue<string>();
				string[] rawFiles = filesRegex.Split(from);
				foreach (string rawFile in rawFiles)
				{
					string trimmedFile = rawFile.Trim(trimChars);
					// A wildcard pattern that matches no file adds nothing to the queue and raises
					// no error.
					if (trimmedFile.Contains("*") || trimmedFile.Contains("?"))
					{
						string path = Directory.GetCurrentDirectory();
						if (Path.IsPathRooted(trimmedFile))
						{
							path = Path.GetPathRoot(trimmedFile); // calls to Path.* methods are safe given that path does not contain *'s
							// The root is cut off so Unglob walks the rest from it; for example
							// C:\logs\*.log gives root C:\ and pattern logs\*.log.
							trimmedFile = trimmedFile.Replace(path, "");
						}
						string[] tempFiles = Unglob(path, trimmedFile);
						foreach (string file in tempFiles)
						{
							_files.Enqueue(file);
						}
					}
					else if (trimmedFile.Equals("STDIN", StringComparison.OrdinalIgnoreCase))
					{
						_files.Enqueue(trimmedFile);
					}
					else
					{
						_files.Enqueue(Path.GetFullPath(trimmedFile));
					}
				}
			}

			/// <summary>
			/// Returns the next line across all queued inputs, or null once all are exhausted; an
			/// exhausted or empty input is closed and the call recurses to open the next, so
			/// CurrentFilename and CurrentLineNum describe the line returned.
			/// </summary>
			internal string GetNextLine()
			{
				if (_currStream == null && !OpenNextFile()) { return null; }
				_currLine = _currStream.ReadLine();
				if (_currLine != null)
				{
					_currLineNum++;
					return _currLine;
				}
				else
				{
					_currStream.Close();
					_currStream = null;
				}
				return GetNextLine();
			}

			/// <summary>
			/// Dequeues the next input and resets the count to 0, so its first line is numbered 1;
			/// returns false when the queue is empty.
			/// </summary>
			private bool OpenNextFile()
			{
				if (_files.Count > 0)
				{
					_currLineNum = 0; // reset the line number for each new file
					_currFileName = _files.Dequeue();
					if (_currFileName.Equals("STDIN", StringComparison.OrdinalIgnoreCase))
					{
						_currStream = Console.In;
					}
					else if (_currFileName.EndsWith(".gz"))
					{
						_currStream = new StreamReader(new GZipStream(new FileStream(_currFileName, FileMode.Open, FileAccess.Read), CompressionMode.Decompress));
					}
					else
					{
						// FileShare.ReadWrite lets the file be opened while another process still
						// has it open for writing.
						FileStream fs = new FileStream(_currFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
						_currStream = new StreamReader(fs, true); // detectEncodingFromByteOrderMarks==true
					}
					return true;
				}
				return false;
			}

			/// <summary>
			/// Expands a wildcard pattern one directory level per recursion: the pattern is split
			/// at its first separator, the first piece is matched against subdirectories of path
			/// and the remainder is expanded inside each. For path C:\ and logs*\*.log, every
			/// directory matching logs* is searched for *.log. Any failure, such as a missing
			/// directory, is rethrown as InvalidDataException naming the pattern.
			/// </summary>
			private string[] Unglob(string path, string searchPattern)
			{
				try
				{
					List<string> files = new List<string>();
					string[] folderSeps = searchPattern.Split(new char[] { Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar }, 2, StringSplitOptions.RemoveEmptyEntries);
					if (folderSeps.Length == 1)
					{
						string[] tempFiles = Directory.GetFiles(path, folderSeps[0]);
						files.AddRange(tempFiles);
					}
					else
					{
						string[] tempDirs = Directory.GetDirectories(path, folderSeps[0]);
						foreach (string dir in tempDirs)
						{
							files.AddRange(Unglob(dir, folderSeps[1]));
						}
					}
					return files.ToArray();
				}
				catch (Exception e)
				{
					throw new System.IO.InvalidDataException(String.Format("Exception while unglobbing {0}", searchPattern), e);
				}
			}

			/// <summary>
			/// Closes only the stream in use; inputs still queued are never opened. When that
			/// stream is STDIN this closes Console.In.
			/// </summary>
			internal void Close()
			{
				if (_currStream != null)
				{
					_currStream.Close();
					_currStream = null;
					_currFileName = null;
					_currLineNum = 0;
				}
			}

			internal string CurrentFilename
			{
				get { return _currFileName; }
			}
			internal int CurrentLineNum
			{
				get { return _currLineNum; }
			}
			internal string CurrentLine
			{
				get { return _currLine; }
			}
		}

		/// <summary>
		/// LoadConfig fixes the layout: Filename at 0, RowNumber at 1, one field per regex group
		/// from 2, then Full Message and Exception as the last two; ParseLine and GetValue index by
		/// this order.
		/// </summary>
		private List<Field> _fields;
		private Regex _lineRegex;
		private MultiFileReader _reader;
		/// <summary>
		/// A line already read but not yet consumed, either the read-ahead line left by ParseLine
		/// or null when ReadRecord must fetch a new one.
		/// </summary>
		private string _currLine;

		private int _numInvalidRecordsSeen = 0;
		/// <summary>
		/// -1 means no limit; otherwise the number of non-matching lines tolerated across all
		/// inputs before ParseLine throws.
		/// </summary>
		private int _numInvalidRecordsToAllow = -1; // Let user modify this value
		private string _fileName = "log4netconfig.xml"; // Let user modify this value
		private bool _replaceInvalidFieldsWithNull = false; // Let user modify this value
		private bool _showWarnings = false; // Let user modify this value
		private bool _showStackTrace = false; // Let user modify this value


		public Log4Net() // Needed for COM registration
		{
		}

		/// <summary>
		/// Loads the config named by ConfigFile, so that property must be set before this call; any
		/// failure is written to standard error, with the stack trace if ShowStackTrace is set, and
		/// rethrown.
		/// </summary>
		public void OpenInput([MarshalAs(UnmanagedType.BStr)] System.String from)
		{
			try
			{
				LoadConfig(_fileName);

				if (_fields == null)
				{
					throw new Exception("No config file specified. (-iCOMParams:ConfigFile=<pathtoxmlfile>)");
				}

				_reader = new MultiFileReader(from);
			}
			catch (Exception e)
			{
				Console.Error.WriteLine(_showStackTrace ? e.ToString() : e.Message);
				throw e;
			}
		}

		public int GetFieldCount()
		{
			return _fields.Count;
		}

		[return: MarshalAs(UnmanagedType.BStr)]
		public System.String GetFieldName(int index)
		{
			return _fields[index].Name;
		}

		public int GetFieldType(int index)
		{
			return _fields[index].TypeNumber;
		}

		/// <summary>
		/// Loops until ParseLine accepts a line, so non-matching lines are skipped and counted;
		/// returns false only when the reader has no lines left. A line left in _currLine by the
		/// previous call's read-ahead is tried before a new one is read.
		/// </summary>
		[return: MarshalAs(UnmanagedType.VariantBool)]
		public bool ReadRecord()
		{
			try
			{
				do
				{
					if (_currLine == null)
					{
						_currLine = _reader.GetNextLine();
					}

					if (_currLine == null) { return false; }
				}
				while (!ParseLine()); // A line that does not match gives no record.
				return true;
			}
			catch (Exception e)
			{
				Console.Error.WriteLine(_showStackTrace ? e.ToString() : e.Message);
				throw e;
			}
		}

		/// <summary>
		/// Turns _currLine into the current record and returns whether it matched. On a match it
		/// also consumes the continuation lines, leaving in _currLine the first line that matches
		/// the regex, belongs to another file, or null at end of input.
		/// </summary>
		private bool ParseLine()
		{
			if (_currLine == null) { return false; }
			const int FILE_NAME = 0, ROW_NUMBER = 1;

			Match m = _lineRegex.Match(_currLine);
			if (m.Success)
			{
				// Set the file name and line number fields before the read-ahead below can move
				// the reader on to the next file.
				_fields[FILE_NAME].Value = _reader.CurrentFilename;
				_fields[ROW_NUMBER].Value = _reader.CurrentLineNum;

				// Parse each matched group into a (strongly typed) field (object).
				// The Full Message and Exception fields are handled below.
				object value = null;
				string valueText = null;
				// Group 0 is the whole match, so group i fills field i + 1, and the loop stops
				// when either the groups or the custom fields run out. With three custom fields
				// the list has 7 entries and groups 1 to 3 fill fields 2 to 4; a custom field with
				// no group keeps whatever value it had.
				for (int i = 1, j = 2; i < m.Groups.Count && j < _fields.Count - 2; i++, j++)
				{
					value = null;
					valueText = null;
					try
					{
						// A group that took no part in the match leaves the field null.
						if (m.Groups[i].Success)
						{
							valueText = m.Groups[i].Value;
							switch (_fields[j].Type)
							{
								case FieldType.Integer:
									value = Int32.Parse(valueText);
									break;
								case FieldType.Real:
									value = Double.Parse(valueText);
									break;
								case FieldType.String:
									value = valueText;
									break;
								case FieldType.Timestamp:
									// The null provider means the current culture, as with the
									// Int32 and Double parses above.
									value = DateTime.ParseExact(valueText, _fields[j].Format, null);
									break;
							}
						}
					}
					catch (Exception e)
					{
						// value is still null here because it is set only after a parse succeeds,
						// so in replace mode the field becomes null; otherwise the whole
						// ReadRecord fails.
						if (!_replaceInvalidFieldsWithNull)
						{
							throw new System.IO.InvalidDataException(String.Format("Error parsing field.\n{0}\nValue: '{1}'", _fields[j], valueText), e);
						}
						else
						{
							if (_showWarnings)
							{
								Console.Error.WriteLine(String.Format("WARNING: Invalid field replaced with NULL.\tFilename: {0}\tRowNumber: {1}\tName: {2}\tType: {3}\tValue: '{4}'", _fields[FILE_NAME].Value, _fields[ROW_NUMBER].Value, _fields[j].Name, _fields[j].TypeName, valueText));
							}
						}
					}
					_fields[j].Value = value;
				}

				StringBuilder fullMessage = new StringBuilder();
				StringBuilder exception = new StringBuilder();
				// Full Message starts from the value of the last custom field, the one just before
				// Full Message; with no custom fields that index is RowNumber.
				fullMessage.Append(_fields[_fields.Count - 3].Value); // Partial message from regex
				_currLine = _reader.GetNextLine(); // This line is part of the full message
				bool seenException = false;
				// A line of the next file is never part of this record.
				while (_currLine != null && !_lineRegex.IsMatch(_currLine) && _reader.CurrentFilename == (string)_fields[FILE_NAME].Value) // While we don't find a valid log start line
				{
					// Once a line contains "Exception", it and every later continuation line of
					// this record also go into the Exception field.
					if (_currLine.IndexOf("Exception") >= 0) { seenException = true; }
					if (seenException)
					{
						exception.Append(_currLine);
						exception.Append("\r\n");
					}
					// Continuation lines are joined with CRLF, so a one-line record gives a Full
					// Message equal to that partial message.
					fullMessage.Append("\r\n");
					fullMessage.Append(_currLine);
					_currLine = _reader.GetNextLine();
				}
				_fields[_fields.Count - 2].Value = fullMessage.ToString();
				if (seenException)
				{
					// Trim drops the CRLF appended after the last exception line.
					_fields[_fields.Count - 1].Value = exception.ToString().Trim();
				}
				else
				{
					_fields[_fields.Count - 1].Value = null;
				}
			}
			else
			{
				// Clearing the line makes ReadRecord fetch a fresh line instead of matching this
				// one again.
				_currLine = null; // Mark the start of possibly another invalid line

				if (_showWarnings)
				{
					Console.Error.WriteLine(String.Format("WARNING: Line did not match regex.\tFile: {0}\tLine #:{1}\tValue: '{2}'", _reader.CurrentFilename, _reader.CurrentLineNum, _reader.CurrentLine));
				}
				// Example: with NumberOfInvalidRecordsToAllow at 2, the third non-matching line
				// throws; the count is never reset between files.
				if (_numInvalidRecordsToAllow != -1)
				{
					if (++_numInvalidRecordsSeen > _numInvalidRecordsToAllow)
					{
						throw new System.IO.InvalidDataException(String.Format("At least {0} lines did not match regex.\nRegex: {1}\nFile: {2}\tLine #:{3}\nLine: '{4}'", _numInvalidRecordsSeen, _lineRegex, _reader.CurrentFilename, _reader.CurrentLineNum, _reader.CurrentLine) );
					}
				}
			}

			return m.Success;
		}

		/// <summary>
		/// Returns the value from the last parsed record; the index follows the layout described at
		/// _fields, and an index outside it throws from the list.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Struct)]
		public System.Object GetValue(int index)
		{
			// The Filename field holds the file the record came from, set when its line matched.
			return _fields[index].Value;
		}

		/// <summary>
		/// The abort flag is not used; both cases just close the current input.
		/// </summary>
		public void CloseInput(bool abort)
		{
			_reader.Close();
		}

		/// <summary>
		/// Read by OpenInput; a relative path resolves against the process's current directory.
		/// </summary>
		public string ConfigFile
		{
			get { return _fileName; }
			set { _fileName = value; }  
		}

		public bool ShowWarnings
		{
			get { return _showWarnings; }
			set { _showWarnings = value; }
		}

		public bool ShowStackTrace
		{
			get { return _showStackTrace; }
			set { _showStackTrace = value; }
		}

		public int NumberOfInvalidRecordsToAllow
		{
			get { return _numInvalidRecordsToAllow; }
			set { _numInvalidRecordsToAllow = value; }
		}

		public bool ReplaceInvalidFieldsWithNull
		{
			get { return _replaceInvalidFieldsWithNull; }
			set { _replaceInvalidFieldsWithNull = value; }
		}

		/// <summary>
		/// Reads a config whose root holds a regex string and a fields list of field elements with
		/// name, type and format attributes, then rebuilds _fields in the fixed layout. Any
		/// failure, including a Timestamp field without a format, is printed and rethrown as
		/// InvalidDataException naming the file.
		/// </summary>
		private void LoadConfig(string configFile)
		{
			try
			{
				// Deserialize XML Schema
				XmlSerializer s = new XmlSerializer(typeof(config));
				config c;
				// The file is closed even when its content can't be read as a config.
				using (FileStream schemaIn = new FileStream(configFile, FileMode.Open, FileAccess.Read))
				{
					XmlReader schemaReader = XmlReader.Create(schemaIn);
					c = (config)s.Deserialize(schemaReader);
				}

				// Compiled suits a pattern that is run against every input line.
				_lineRegex = new Regex(c.regex, RegexOptions.Singleline | RegexOptions.Compiled);
				_fields = new List<Field>(c.fields.field.Length + 2);
				// Setup standard fields
				Field fi = new Field("Filename", FieldType.String, null);
				// ParseLine overwrites this on each matching line.
				fi.Value = "This Field object is a placeholder and should not be accessed by the code [See GetValue()].";
				_fields.Add(fi);
				Field fi2 = new Field("RowNumber", FieldType.Integer, null);
				fi.Value = "This Field object is a placeholder and should not be accessed by the code [See GetValue()].";
				_fields.Add(fi2);
				// Setup custom fields
				foreach (configFieldsField f in c.fields.field)
				{
					_fields.Add(new Field(f.name.ToString(), f.type, f.format));
				}
				// Setup log message text field
				Field msg = new Field("Full Message", FieldType.String, null);
				msg.Value = "";
				_fields.Add(msg);
				// Setup exception field
				Field ex = new Field("Exception", FieldType.String, null);
				ex.Value = "";
				_fields.Add(ex);
			}
			catch (Exception e)
			{
				InvalidDataException e2 = new System.IO.InvalidDataException(String.Format("Exception while loading config {0}", configFile), e);
				Console.Error.WriteLine(_showStackTrace ? e2.ToString() : e2.Message);
				throw e2;
			}
		}
	}
}
