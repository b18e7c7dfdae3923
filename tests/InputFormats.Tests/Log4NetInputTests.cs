/*
 * Calls the Log4Net input directly, the way the host does, on two files given as one ';'-separated
 * list, using a regex config with Date, Level and Message fields.
 */
using System;
using System.IO;
using MSUtil.LogParser.InputFormats;
using Xunit;

public class Log4NetInputTests
{
    [Fact]
    public void ReadsRecordsThroughTheHostCalls()
    {
        string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        string config = Path.Combine(dir, "config.xml");
        File.WriteAllText(config,
            "<config><regex>^(\\d{4}-\\d\\d-\\d\\d \\d\\d:\\d\\d:\\d\\d) (\\w+) (.*)$</regex><fields>" +
            "<field name=\"Date\" type=\"Timestamp\" format=\"yyyy-MM-dd HH:mm:ss\"/>" +
            "<field name=\"Level\" type=\"String\"/><field name=\"Message\" type=\"String\"/></fields></config>");
        string log = Path.Combine(dir, "app.log");
        File.WriteAllText(log, "2024-05-01 10:00:00 INFO started\n2024-05-01 10:00:05 ERROR failed\n");
        string next = Path.Combine(dir, "next.log");
        File.WriteAllText(next, "2024-05-02 08:00:00 WARN restarted\n");

        var input = new Log4Net { ConfigFile = config };
        input.OpenInput(log + ";" + next);
        // Index 0 holds the file a record came from and index 2 is the config's first field, Date;
        // the type code 4 is what the input reports for a Timestamp field.
        Assert.Equal(7, input.GetFieldCount());
        Assert.Equal("Date", input.GetFieldName(2));
        Assert.Equal(4, input.GetFieldType(2));
        Assert.True(input.ReadRecord());
        Assert.Equal(log, input.GetValue(0));
        // The Date text is parsed with the config's format into a DateTime.
        Assert.Equal(new DateTime(2024, 5, 1, 10, 0, 0), input.GetValue(2));
        Assert.Equal("INFO", input.GetValue(3));
        Assert.Equal("started", input.GetValue(5));
        Assert.True(input.ReadRecord());
        Assert.Equal("failed", input.GetValue(4));
        // The last record of a file keeps its file, though the next one is already open.
        Assert.Equal(log, input.GetValue(0));
        Assert.True(input.ReadRecord());
        // The third record comes from the second file in the list.
        Assert.Equal(next, input.GetValue(0));
        // ReadRecord returns false once the last line of the last file has been read.
        Assert.False(input.ReadRecord());
        input.CloseInput(false);
    }
}
