// Stands in for Microsoft Log Parser 2.2's COM library (MSUtil), which runs on Windows only.
// Runs queries of the form
//   SELECT * | field [, field ...] [INTO target] FROM source [, source ...]
// where a field may be written [with spaces] and a target or source 'quoted'. Any other clause
// fails with a message that names it.

using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace MSUtil
{
	public class LogQueryClassClass
	{
		private readonly List<string> _errors = new List<string>();

		/// <summary>Records read from the input by the last query.</summary>
		public int inputUnitsProcessed { get; internal set; }

		/// <summary>Records given out (Execute) or written (ExecuteBatch) by the last query.</summary>
		public int outputUnitsProcessed { get; internal set; }

		/// <summary>Why the last ExecuteBatch failed.</summary>
		public string[] errorMessages
		{
			get { return _errors.ToArray(); }
		}

		/// <summary>Returns the records, read one at a time as the record set moves on. Fails with an exception.</summary>
		public ILogRecordset Execute(string query, object inputFormat)
		{
			return Run(Query.Parse(query), inputFormat);
		}

		/// <summary>
		/// Writes the records with a header line to the INTO target in the output format (CSV or
		/// TSV). Returns false, with errorMessages, when it fails.
		/// </summary>
		public bool ExecuteBatch(string query, object inputFormat, object outputFormat)
		{
			_errors.Clear();
			try
			{
				char separator =
					outputFormat is COMCSVOutputContextClassClass ? ','
					: outputFormat is COMTSVOutputContextClassClass ? '\t'
					: throw new NotSupportedException(outputFormat == null ? "No output format given"
						: string.Format("The {0} output format is not supported here: only CSV and TSV are", Input.FormatName(outputFormat)));
				Query q = Query.Parse(query);
				if (q.Into == null) { throw new ArgumentException("The query has no INTO target to write to"); }
				ILogRecordset records = Run(q, inputFormat);
				try
				{
					using (StreamWriter writer = new StreamWriter(q.Into))
					{
						IEnumerable<int> columns = Enumerable.Range(0, records.getColumnCount());
						writer.WriteLine(string.Join(separator.ToString(), columns.Select(c => Text(records.getColumnName(c), separator))));
						for (; !records.atEnd(); records.moveNext())
						{
							ILogRecord record = records.getRecord();
							writer.WriteLine(string.Join(separator.ToString(), columns.Select(c => Text(record.getValue(c), separator))));
						}
					}
				}
				finally
				{
					records.close();
				}
				return true;
			}
			catch (Exception e)
			{
				_errors.Add(e.Message);
				return false;
			}
		}

		private ILogRecordset Run(Query q, object inputFormat)
		{
			inputUnitsProcessed = 0;
			outputUnitsProcessed = 0;
			Input input = Input.Open(inputFormat, q.From);
			try
			{
				return new LogRecordset(this, input, q.Fields);
			}
			catch
			{
				input.Close(true);
				throw;
			}
		}

		/// <summary>A value as written: CSV quotes a value that holds a comma, quote or line break; TSV has them replaced by spaces.</summary>
		private static string Text(object value, char separator)
		{
			string text =
				value is DateTime ? ((DateTime)value).ToString(((DateTime)value).Millisecond == 0 ? "yyyy-MM-dd HH:mm:ss" : "yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
				: Convert.ToString(value, CultureInfo.InvariantCulture);
			if (separator == '\t') { return Regex.Replace(text, "[\t\r\n]+", " "); }
			return text.IndexOfAny(new char[] { ',', '"', '\r', '\n' }) < 0 ? text : "\"" + text.Replace("\"", "\"\"") + "\"";
		}

		private sealed class Query
		{
			internal string[] Fields;
			internal string Into;
			internal string[] From;

			private static readonly Regex Tokens = new Regex(@"'(?:[^']|'')*'|\[[^\]]*\]|,|[^\s,]+");
			private const string Form = "SELECT * | field [, field ...] [INTO target] FROM source [, source ...]";

			internal static Query Parse(string text)
			{
				List<string> tokens = Tokens.Matches(text ?? "").Cast<Match>().Select(m => m.Value).ToList();
				int i = 0;
				Func<string, bool> at = word => i < tokens.Count && string.Equals(tokens[i], word, StringComparison.OrdinalIgnoreCase);
				Func<Exception> unsupported = () => new NotSupportedException(i < tokens.Count
					? string.Format("'{0}' is not supported here: a query has the form {1}", tokens[i], Form)
					: string.Format("The query ends too early: a query has the form {0}", Form));
				Func<List<string>> list = () =>
				{
					List<string> items = new List<string>();
					do
					{
						if (i == tokens.Count || tokens[i] == ",") { throw unsupported(); }
						items.Add(Unquote(tokens[i++]));
					}
					while (at(",") && ++i > 0);
					return items;
				};

				Query q = new Query();
				if (!at("SELECT")) { throw unsupported(); }
				i++;
				if (at("*")) { i++; }
				else { q.Fields = list().ToArray(); }
				if (at("INTO"))
				{
					i++;
					if (i == tokens.Count) { throw unsupported(); }
					q.Into = Unquote(tokens[i++]);
				}
				if (!at("FROM")) { throw unsupported(); }
				i++;
				q.From = list().ToArray();
				if (i < tokens.Count) { throw unsupported(); }
				return q;
			}

			private static string Unquote(string token)
			{
				if (token.Length > 1 && token[0] == '\'') { return token.Substring(1, token.Length - 2).Replace("''", "'"); }
				if (token.Length > 1 && token[0] == '[') { return token.Substring(1, token.Length - 2); }
				return token;
			}
		}
	}
}
