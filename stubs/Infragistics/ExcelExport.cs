// Stands in for Infragistics' Windows Forms controls: the grid's Excel exporter, which writes the
// grid's columns and rows to an .xls workbook through NPOI.
using System;
using System.IO;
using System.Linq;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
    public enum FileLimitBehaviour { ThrowException, TruncateData }

    public class UltraGridExcelExporter
    {
        const int MaxRows = 65536, MaxColumns = 256;

        public FileLimitBehaviour FileLimitBehaviour { get; set; }

        /// <summary>Writes a header row of column keys, then one row for each grid row.</summary>
        public void Export(UltraGridBase grid, string fileName)
        {
            UltraGridColumn[] columns = grid.DisplayLayout.Bands[0].Columns.ToArray();
            int rows = grid.Rows.Count;
            if ((rows + 1 > MaxRows || columns.Length > MaxColumns) && FileLimitBehaviour == FileLimitBehaviour.ThrowException)
                throw new InvalidOperationException($"The grid's {rows} rows and {columns.Length} columns exceed the .xls limits of {MaxRows} rows and {MaxColumns} columns.");
            columns = columns.Take(MaxColumns).ToArray();
            rows = Math.Min(rows, MaxRows - 1);

            var book = new HSSFWorkbook();
            ISheet sheet = book.CreateSheet("Sheet1");
            ICellStyle dateStyle = book.CreateCellStyle();
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss");
            IRow header = sheet.CreateRow(0);
            for (int c = 0; c < columns.Length; c++) header.CreateCell(c).SetCellValue(columns[c].Key);
            for (int r = 0; r < rows; r++)
            {
                IRow row = sheet.CreateRow(r + 1);
                UltraGridRow gridRow = grid.Rows[r];
                for (int c = 0; c < columns.Length; c++)
                {
                    object value = gridRow.Cells[columns[c].Key].Value;
                    if (value == null || value is DBNull) continue;
                    ICell cell = row.CreateCell(c);
                    switch (value)
                    {
                        case bool b: cell.SetCellValue(b); break;
                        case DateTime d: cell.SetCellValue(d); cell.CellStyle = dateStyle; break;
                        case string s: cell.SetCellValue(s); break;
                        case IConvertible n when n.GetTypeCode() >= TypeCode.SByte && n.GetTypeCode() <= TypeCode.Decimal:
                            cell.SetCellValue(Convert.ToDouble(n)); break;
                        default: cell.SetCellValue(Convert.ToString(value)); break;
                    }
                }
            }
            using (FileStream fs = File.Create(fileName)) book.Write(fs);
        }
    }
}
