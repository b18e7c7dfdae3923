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
            rows.Add(Enumerable.Range(0, records.getColumnCount()).Select(i => records.getRecord().getValueEx(i)).ToArray());
        }
        records.close();
        return rows;
    }

    private Log4Net Log4NetInput(string config = null)
    {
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
        Assert.Equal(3, rows.Count);
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 0, 123), "1", "INFO", "LogParserLizard.MyAppContext", "Started", "Started", DBNull.Value }, rows[0]);
        const string exception = "System.IO.FileNotFoundException: Could not find file 'x.log'\r\n   at LogParserLizard.LogParser.Parse(String query)";
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 5, 456), "7", "ERROR", "LogParserLizard.MyAppContext", "Query failed", "Query failed\r\n" + exception, exception }, rows[1]);
        Assert.Equal(new object[] { new DateTime(2024, 5, 1, 10, 0, 9), "Worker 2", "WARN", "Other", "Two lines", "Two lines\r\nsecond line", DBNull.Value }, rows[2]);
        Assert.Equal(3, query.inputUnitsProcessed);
        Assert.Equal(3, query.outputUnitsProcessed);
    }

    [Fact]
    public void LinesThatDoNotMatchAreSkippedUpToTheAllowedNumber()
    {
        string log = Write("app.log", "garbage\nmore garbage\n2024-05-01 10:00:00,000 [1] INFO  A - Started\n");
        Log4Net input = Log4NetInput();
        input.NumberOfInvalidRecordsToAllow = 2;
        Assert.Equal(new object[] { "Started" }, Rows(new LogQueryClassClass().Execute("SELECT Message FROM " + log, input)).Single());

        input = Log4NetInput();
        input.NumberOfInvalidRecordsToAllow = 1;
        Exception e = Assert.ThrowsAny<Exception>(() => new LogQueryClassClass().Execute("SELECT Message FROM " + log, input));
        Assert.Contains("did not match regex", e.Message);
    }

    [Fact]
    public void TimestampFieldWithoutFormatIsRefused()
    {
        string config = Write("config.xml", "<config><regex>^(\\S+) (.*)$</regex><fields><field name=\"Date\" type=\"Timestamp\"/><field name=\"Message\"/></fields></config>");
        string log = Write("app.log", "2024-05-01 started\n");
        Exception e = Assert.ThrowsAny<Exception>(() => new LogQueryClassClass().Execute("SELECT * FROM " + log, Log4NetInput(config)));
        Assert.Contains("Timestamp fields must specify a format", e.InnerException.Message);
    }

    [Fact]
    public void CsvFieldsAreTypedFromTheirValues()
    {
        string csv = Write("in.csv", "Name,Count,Ratio,Day,At\n\"a, \"\"b\"\"\",3,0.5,2024-05-01 10:00:00,10:30:00\nplain,,1.25,2024-05-02,08:00:05\n");
        ILogRecordset records = new LogQueryClassClass().Execute("SELECT * FROM '" + csv + "'", new COMCSVInputContextClassClass());
        Assert.Equal(new[] { 3, records.INTEGER_TYPE, records.REAL_TYPE, records.TIMESTAMP_TYPE, records.TIMESTAMP_TYPE }, Enumerable.Range(0, 5).Select(records.getColumnType));
        Assert.Equal(new[] {
            new object[] { "a, \"b\"", 3L, 0.5, new DateTime(2024, 5, 1, 10, 0, 0), new DateTime(2000, 1, 1, 10, 30, 0) },
            new object[] { "plain", DBNull.Value, 1.25, new DateTime(2024, 5, 2), new DateTime(2000, 1, 1, 8, 0, 5) } }, Rows(records));

        records = new LogQueryClassClass().Execute("SELECT [Ratio], name FROM " + csv, new COMCSVInputContextClassClass());
        Assert.Equal(new[] { "Ratio", "Name" }, new[] { records.getColumnName(0), records.getColumnName(1) });
        Assert.Equal(new object[] { 0.5, "a, \"b\"" }, Rows(records)[0]);
    }

    [Fact]
    public void IisW3CLeavesOutFilesModifiedBeforeMinDateMod()
    {
        string fields = "#Software: test\n#Fields: date time cs-uri-stem sc-status\n";
        File.SetLastWriteTime(Write("ex1.log", fields + "2024-05-01 10:00:00 /old 200\n"), new DateTime(2020, 1, 1));
        Write("ex2.log", fields + "2024-05-02 11:00:00 - 404\n");
        List<object[]> rows = Rows(new LogQueryClassClass().Execute("SELECT * FROM " + Path.Combine(_dir, "ex*.log"), new COMIISW3CInputContextClassClass { minDateMod = "2021-01-01" }));
        Assert.Equal(new object[] { new DateTime(2024, 5, 2), new DateTime(2000, 1, 1, 11, 0, 0), DBNull.Value, 404L }, rows.Single());
    }

    [Fact]
    public void QueriesBeyondTheSupportedFormFailWithAMessage()
    {
        string csv = Write("in.csv", "Name\nx\n");
        LogQueryClassClass query = new LogQueryClassClass();
        Assert.Contains("'WHERE' is not supported", Assert.ThrowsAny<Exception>(() => query.Execute("SELECT * FROM " + csv + " WHERE Name = 'x'", new COMCSVInputContextClassClass())).Message);
        Assert.Contains("Unknown field 'Size'", Assert.ThrowsAny<Exception>(() => query.Execute("SELECT Name, Size FROM " + csv, new COMCSVInputContextClassClass())).Message);
        Assert.Contains("does not exist", Assert.ThrowsAny<Exception>(() => query.Execute("SELECT * FROM " + csv + ".missing", new COMCSVInputContextClassClass())).Message);
        Assert.Contains("EventLog", Assert.ThrowsAny<Exception>(() => query.Execute("SELECT * FROM System", new COMEventLogInputContextClassClass())).Message);
    }

    [Fact]
    public void ExecuteBatchWritesTheIntoTarget()
    {
        string csv = Write("in.csv", "Name,Count\n\"a, b\",3\nc,4\n");
        string output = Path.Combine(_dir, "out.csv");
        LogQueryClassClass query = new LogQueryClassClass();
        Assert.True(query.ExecuteBatch("SELECT Count, Name INTO '" + output + "' FROM " + csv, new COMCSVInputContextClassClass(), new COMCSVOutputContextClassClass()));
        Assert.Equal("Count,Name\r\n3,\"a, b\"\r\n4,c\r\n", File.ReadAllText(output).Replace(Environment.NewLine, "\r\n"));
        Assert.Equal(2, query.outputUnitsProcessed);

        Assert.False(query.ExecuteBatch("SELECT * INTO out.xml FROM " + csv, new COMCSVInputContextClassClass(), new COMXMLOutputContextClassClass()));
        Assert.Contains("XML output format is not supported", Assert.Single(query.errorMessages));
    }
}
