// Stands in for Infragistics' Windows Forms controls: the grid's print preview. InitializePrint
// lets the caller set the page layout, then the grid's rows are printed as text cells under the
// page header, fitted to the page width when asked.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class LogicalPageLayoutInfo
    {
        public int FitWidthToPages { get; set; }
        public string PageHeader { get; set; }
        public int PageHeaderHeight { get; set; }
        public Appearance PageHeaderAppearance { get; } = new Appearance();
    }

    public class CancelablePrintEventArgs : CancelEventArgs
    {
        internal CancelablePrintEventArgs(PrintDocument document, UltraGridLayout printLayout)
        {
            PrintDocument = document;
            PrintLayout = printLayout;
        }

        public LogicalPageLayoutInfo DefaultLogicalPageLayoutInfo { get; } = new LogicalPageLayoutInfo();
        public PrintDocument PrintDocument { get; }
        public UltraGridLayout PrintLayout { get; }
    }

    public partial class UltraGridBase
    {
        public event EventHandler<CancelablePrintEventArgs> InitializePrint;

        /// <summary>Raises InitializePrint and, unless it is cancelled, shows the printed rows.</summary>
        public void PrintPreview()
        {
            using (var document = new PrintDocument())
            {
                var e = new CancelablePrintEventArgs(document, DisplayLayout.Clone());
                InitializePrint?.Invoke(this, e);
                if (e.Cancel) return;
                var printer = new GridPrinter(this, e);
                document.BeginPrint += (s, a) => printer.Next = 0;
                document.PrintPage += printer.PrintPage;
                using (var dialog = new PrintPreviewDialog { Document = document, Width = 800, Height = 600 })
                    dialog.ShowDialog(FindForm());
            }
        }

        internal static string CellText(object value, string format)
        {
            if (value == null || value is DBNull) return "";
            if (value is IFormattable f && !string.IsNullOrEmpty(format)) return f.ToString(format, CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }
    }

    class GridPrinter
    {
        readonly UltraGridBase grid;
        readonly CancelablePrintEventArgs args;
        internal int Next;

        internal GridPrinter(UltraGridBase grid, CancelablePrintEventArgs args)
        {
            this.grid = grid;
            this.args = args;
        }

        internal void PrintPage(object sender, PrintPageEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle m = e.MarginBounds;
            LogicalPageLayoutInfo info = args.DefaultLogicalPageLayoutInfo;
            float top = m.Top;
            if (!string.IsNullOrEmpty(info.PageHeader))
            {
                Appearance a = info.PageHeaderAppearance;
                float height = Math.Max(info.PageHeaderHeight, 20);
                using (Font font = a.FontData.Font(grid.Font))
                using (var format = new StringFormat { LineAlignment = StringAlignment.Center })
                {
                    format.Alignment = a.TextHAlign == HAlign.Center ? StringAlignment.Center : a.TextHAlign == HAlign.Right ? StringAlignment.Far : StringAlignment.Near;
                    g.DrawString(info.PageHeader, font, Brushes.Black, new RectangleF(m.Left, top, m.Width, height), format);
                }
                top += height;
            }

            // Columns and their order come from the grid's display layout, so changes made to
            // PrintLayout in InitializePrint have no effect here apart from its BorderStyle.
            // Infragistics instead prints with the print layout.
            UltraGridColumn[] columns = grid.DisplayLayout.Band0.AllColumns().ToArray();
            float[] widths = columns.Select(c => (float)(grid.Columns.Cast<DataGridViewColumn>().FirstOrDefault(v => v.DataPropertyName == c.Key)?.Width ?? 100)).ToArray();
            float total = Math.Max(1, widths.Sum());
            // Only a FitWidthToPages of 1 shrinks the printout here, and only when the columns are
            // wider than the margins. Other values print at full size in this stub, unlike
            // Infragistics, which spreads the width over that many pages.
            float scale = info.FitWidthToPages == 1 && total > m.Width ? m.Width / total : 1;
            g.TranslateTransform(m.Left, top);
            g.ScaleTransform(scale, scale);
            float available = (m.Bottom - top) / scale;
            float rowHeight = grid.Font.GetHeight(g) + 4;
            float y = 0;
            using (var bold = new Font(grid.Font, FontStyle.Bold))
                DrawRow(g, columns.Select(c => c.Key).ToArray(), widths, y, rowHeight, bold);
            y += rowHeight;
            while (Next < grid.Rows.Count && (y + rowHeight <= available || y == rowHeight))
            {
                UltraGridRow row = grid.Rows[Next++];
                DrawRow(g, columns.Select(c => UltraGridBase.CellText(row.Cells[c.Key].Value, c.Format)).ToArray(), widths, y, rowHeight, grid.Font);
                y += rowHeight;
            }
            if (args.PrintLayout.BorderStyle != UIElementBorderStyle.None) g.DrawRectangle(Pens.Black, 0, 0, total, y);
            g.ResetTransform();
            e.HasMorePages = Next < grid.Rows.Count;
        }

        static void DrawRow(Graphics g, string[] texts, float[] widths, float y, float height, Font font)
        {
            float x = 0;
            using (var format = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter, LineAlignment = StringAlignment.Center })
            {
                for (int i = 0; i < texts.Length; i++)
                {
                    var cell = new RectangleF(x, y, widths[i], height);
                    g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height);
                    g.DrawString(texts[i], font, Brushes.Black, RectangleF.Inflate(cell, -2, 0), format);
                    x += widths[i];
                }
            }
        }
    }
}
