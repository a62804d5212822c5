// Stand-in for the Infragistics document/report library (grid exporter): written from this program's calls only.
using System;
using System.ComponentModel;
using System.Linq;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
    // 2 is the mode the program uses: column widths follow the grid's on-screen widths, scaled to the page.
    public enum AutoSize { None = 0, SizeColumnsToContent = 1, SizeColumnsToGrid = 2 }

    public class UltraGridDocumentExporter : Component
    {
        public UltraGridDocumentExporter() { }
        public UltraGridDocumentExporter(IContainer container) { container.Add(this); }

        public PageSize TargetPaperSize { get; set; } = PageSizes.Letter;
        public PageOrientation TargetPaperOrientation { get; set; }
        public AutoSize AutoSize { get; set; }

        // Lays the grid into the section as a table: visible columns in display order under their
        // captions, one line per row with the cells' display text. The widths and the grid's font
        // shrink together so the grid's columns fill the page between the margins.
        public void Export(UltraGrid grid, ISection section)
        {
            var s = (SectionImpl)section;
            s.PageSize = TargetPaperSize;
            s.Orientation = TargetPaperOrientation;
            var columns = grid.DisplayLayout.Bands[0].Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition).ToList();
            float pageWidth = TargetPaperOrientation == PageOrientation.Landscape ? TargetPaperSize.Height : TargetPaperSize.Width;
            float scale = (pageWidth - s.PageMargins.Left - s.PageMargins.Right) / Math.Max(1, columns.Sum(c => c.Width));
            var table = new Table
            {
                Captions = columns.Select(c => c.Header.Caption ?? "").ToArray(),
                Widths = columns.Select(c => c.Width * scale).ToArray(),
                // A pixel is 0.75 point on screen.
                Font = new Documents.Reports.Graphics.Font(grid.Font.Name, Math.Min(grid.Font.SizeInPoints, grid.Font.SizeInPoints * scale / 0.75f)),
            };
            foreach (var row in grid.Rows)
                table.Rows.Add(columns.Select(c => row.Cells[c.Index].Text).ToArray());
            s.Tables.Add(table);
        }
    }
}
