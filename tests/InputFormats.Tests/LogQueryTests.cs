/*
 * Runs queries through LogQueryClassClass.Execute with a Log4Net input and reads the record set
 * through ILogRecordset as the host does, checking field values and types, nulls, the processed
 * counters and the errors for unmatched lines or a bad config. Every test writes its files into
 * its own temporary directory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using MSUtil;
using MSUtil.LogParser.InputFormats;
using Xunit;

/// <summary>Queries run as LogParser.vb runs them: Execute, then atEnd, getRecord and moveNext.</summary>
public class LogQueryTests
{
    /// <summary>
    /// xUnit creates a new instance of the class for each test, so each test gets a new directory.
    /// </summary>
    private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

    public LogQueryTests()
    {
        Directory.CreateDirectory(_dir);
    }

    private string Write(string name, string text)
    {
        string path = Path.Combine(_dir, name);
        File.WriteAllText(path, text);
        return path;
    }

    private static List<object[]> Rows(ILogRecordset records)
    {
        List<object[]> rows = new List<object[]>();
        for (; !records.atEnd(); records.moveNext())
        {
            // getValueEx turns a null field into DBNull.Value, so a missing Exception shows up as
            // DBNull in the rows.
            rows.Add(Enumerable.Range(0, records.getColumnCount()).Select(i => records.getRecord().getValueEx(i)).ToArray());
        }
        // Closing once atEnd is true ends the input normally instead of aborting it.
        records.close();
        return rows;
    }

    private Log4Net Log4NetInput(string config = null)
    {
        // Without an argument, the config shipped in the output directory is used.
        return new Log4Net { ConfigFile = config ?? Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log4netconfig.xml") };
    }

    [Fact]
    public void ReadsTheProgramsLogWithTheShippedConfig()
    {
        string log = Write("app.log",
            "2024-05-01 10:00:00,123 [1] INFO  LogParserLizard.MyAppContext - Started\n" +
            "2024-05-01 10:00:05,456 [7] ERROR LogParserLizard.MyAppContext - Query failed\n" +
            "System.IO.FileNotFoundException: Could not find file 'x.log'\n" +
            "   at LogParserLizard.LogParser.Parse(String query)\n" +
            "2024-05-01 10:00:09,000 [Worker 2] WARN  Other - Two lines\n" +
            "second line\n");
        LogQueryClassClass query = new LogQueryClassClass();
        ILogRecordset records = query.Execute("SELECT Date, Thread, Level, Logger, Message, [Full Message], Exception FROM '" + log + "'", Log4NetInput());

        Assert.Equal(records.TIMESTAMP_TYPE, records.getColumnType(0));
        List<object[]> rows = Rows(records);
        // Lines that do not start a new record join the one before them: the two exception lines
        // join the second record and "second line" joins the third, so six lines give three
        // records.
        Assert.Equal(3, rows.Count);
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 0, 123), "1", "INFO", "LogParserLizard.MyAppContext", "Started", "Started", DBNull.Value }, rows[0]);
        const string exception = "System.IO.FileNotFoundException: Could not find file 'x.log'\r\n   at LogParserLizard.LogParser.Parse(String query)";
        // Full Message joins the message and the following lines with \r\n, while Exception holds
        // only those following lines, and here only for the second record.
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 5, 456), "7", "ERROR", "LogParserLizard.MyAppContext", "Query failed", "Query failed\r\n" + exception, exception }, rows[1]);
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 9), "Worker 2", "WARN", "Other", "Two lines", "Two lines\r\nsecond line", DBNull.Value }, rows[2]);
        Assert.Equal(3, query.inputUnitsProcessed);
        // getRecord is called 21 times (7 columns for each of 3 records), but the count rises once
        // per record, because the record remembers that it was already given out.
        Assert.Equal(3, query.outputUnitsProcessed);
    }

    [Fact]
    public void LinesThatDoNotMatchAreSkippedUpToTheAllowedNumber()
    {
        string log = Write("app.log", "garbage\nmore garbage\n2024-05-01 10:00:00,000 [1] INFO  A - Started\n");
        Log4Net input = Log4NetInput();
        input.NumberOfInvalidRecordsToAllow = 2;
        // With two bad lines allowed, both garbage lines are skipped and only the valid record is
        // returned.
        Assert.Equal(new object[] { "Started" }, Rows(new LogQueryClassClass().Execute("SELECT Message FROM " + log, input)).Single());

        input = Log4NetInput();
        input.NumberOfInvalidRecordsToAllow = 1;
        // With one allowed, the second bad line is an error, and it is raised in Execute because
        // the record set reads its first record there.
        Exception e = Assert.ThrowsAny<Exception>(() => new LogQueryClassClass().Execute("SELECT Message FROM " + log, input));
        Assert.Contains("did not match regex", e.Message);
    }

    [Fact]
    public void TimestampFieldWithoutFormatIsRefused()
    {
        string config = Write("config.xml", "<config><regex>^(\\S+) (.*)$</regex><fields><field name=\"Date\" type=\"Timestamp\"/><field name=\"Message\"/></fields></config>");
        string log = Write("app.log", "2024-05-01 started\n");
        Exception e = Assert.ThrowsAny<Exception>(() => new LogQueryClassClass().Execute("SELECT * FROM " + log, Log4NetInput(config)));
        // The config error reaches the caller wrapped, with its own text in the InnerException.
        Assert.Contains("Timestamp fields must specify a format", e.InnerException.Message);
    }
}
