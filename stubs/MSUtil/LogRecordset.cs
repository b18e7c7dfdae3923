// Stands in for Microsoft Log Parser 2.2's COM library (MSUtil), which runs on Windows only.
// The record set that LogQueryClassClass.Execute returns. It is positioned on the current record
// and reads the next one from the input only when moveNext is called.

using System;

namespace MSUtil
{
	public interface ILogRecordset
	{
		int INTEGER_TYPE { get; }
		int REAL_TYPE { get; }
		int TIMESTAMP_TYPE { get; }
		bool atEnd();
		void moveNext();
		ILogRecord getRecord();
		int getColumnCount();
		string getColumnName(int index);
		int getColumnType(int index);
		void close();
	}

	public interface ILogRecord
	{
		bool isNull(int index);
		/// <summary>The typed value: Int64 or Int32, Double, String or DateTime; null for a null.</summary>
		object getValue(int index);
		/// <summary>As getValue, but DBNull.Value for a null.</summary>
		object getValueEx(int index);
	}

	internal sealed class LogRecord : ILogRecord
	{
		private readonly object[] _values;
		internal bool GivenOut;

		internal LogRecord(object[] values)
		{
			_values = values;
		}

		public bool isNull(int index) { return _values[index] == null; }
		public object getValue(int index) { return _values[index]; }
		public object getValueEx(int index) { return _values[index] ?? DBNull.Value; }
	}

	internal sealed class LogRecordset : ILogRecordset
	{
		private readonly LogQueryClassClass _query;
		private readonly Input _input;
		private readonly int[] _columns;
		private readonly object[] _buffer;
		private LogRecord _current;
		private bool _ended;
		private bool _closed;

		/// <summary>
		/// fields null selects every field of the input. The first record is read here, so an input
		/// that cannot be read fails in Execute.
		/// </summary>
		internal LogRecordset(LogQueryClassClass query, Input input, string[] fields)
		{
			_query = query;
			_input = input;
			_columns = new int[fields == null ? input.Names.Length : fields.Length];
			for (int i = 0; i < _columns.Length; i++)
			{
				_columns[i] = fields == null ? i : Array.FindIndex(input.Names, n => string.Equals(n, fields[i], StringComparison.OrdinalIgnoreCase));
				if (_columns[i] < 0) { throw new ArgumentException(string.Format("Unknown field '{0}': the input has {1}", fields[i], string.Join(", ", input.Names))); }
			}
			_buffer = new object[input.Names.Length];
			moveNext();
		}

		public int INTEGER_TYPE { get { return Input.INTEGER; } }
		public int REAL_TYPE { get { return Input.REAL; } }
		public int TIMESTAMP_TYPE { get { return Input.TIMESTAMP; } }

		public bool atEnd() { return _current == null; }

		public void moveNext()
		{
			_current = null;
			if (_ended || !_input.Read(_buffer)) { _ended = true; return; }
			_query.inputUnitsProcessed++;
			_current = new LogRecord(Array.ConvertAll(_columns, c => _buffer[c]));
		}

		public ILogRecord getRecord()
		{
			if (_current != null && !_current.GivenOut)
			{
				_current.GivenOut = true;
				_query.outputUnitsProcessed++;
			}
			return _current;
		}

		public int getColumnCount() { return _columns.Length; }
		public string getColumnName(int index) { return _input.Names[_columns[index]]; }
		public int getColumnType(int index) { return _input.Types[_columns[index]]; }

		/// <summary>Closes the input; closing before the end aborts it. A second call does nothing.</summary>
		public void close()
		{
			if (_closed) { return; }
			_closed = true;
			_input.Close(!_ended);
			_ended = true;
			_current = null;
		}
	}
}
