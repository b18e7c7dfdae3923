// Stands in for Microsoft Log Parser 2.2's COM library (MSUtil), which runs on Windows only.
// The input and output formats that LogParser.vb creates. Only CSV, TSV, TEXTLINE, W3C and IISW3C
// input and CSV and TSV output are read and written by LogQueryClassClass; the others are refused
// there with their name.

namespace MSUtil
{
	public class COMIISW3CInputContextClassClass
	{
		/// <summary>Files last modified before this date ("yyyy-MM-dd") are left out.</summary>
		public string minDateMod { get; set; }
	}

	public class COMEventLogInputContextClassClass
	{
		public string direction { get; set; }
	}

	public class COMADSInputContextClassClass { }
	public class COMCSVInputContextClassClass { }
	public class COMTSVInputContextClassClass { }
	public class COMW3CInputContextClassClass { }
	public class COMIISBINInputContextClassClass { }
	public class COMETWInputContextClassClass { }
	public class COMFileSystemInputContextClassClass { }
	public class COMHttpErrorInputContextClassClass { }
	public class COMIISIISInputContextClassClass { }
	public class COMIISODBCInputContextClassClass { }
	public class COMIISNCSAInputContextClassClass { }
	public class COMNetMonInputContextClassClass { }
	public class COMRegistryInputContextClassClass { }
	public class COMTextLineInputContextClassClass { }
	public class COMTextWordInputContextClassClass { }
	public class COMURLScanLogInputContextClassClass { }
	public class COMXMLInputContextClassClass { }

	public class COMCSVOutputContextClassClass { }
	public class COMChartOutputContextClassClass { }
	public class COMIISOutputContextClassClass { }
	public class COMSQLOutputContextClassClass { }
	public class COMSYSLOGOutputContextClassClass { }
	public class COMTemplateOutputContextClassClass { }
	public class COMTSVOutputContextClassClass { }
	public class COMW3COutputContextClassClass { }
	public class COMXMLOutputContextClassClass { }
}
