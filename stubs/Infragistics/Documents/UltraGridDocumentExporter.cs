// Stand-in for the Infragistics document/report library (grid exporter): written from this program's calls only.
using System.ComponentModel;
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

        public void Export(System.Windows.Forms.Control grid, ISection section)
        {
            var s = (SectionImpl)section;
            s.PageSize = TargetPaperSize;
            s.Orientation = TargetPaperOrientation;
        }
    }
}
