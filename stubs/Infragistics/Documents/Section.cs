// Stand-in for the Infragistics document/report library: written from this program's calls only.
using System.Collections.Generic;
using Align = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Section
{
    public interface ISection
    {
        PageMargins PageMargins { get; }
        PageNumbering PageNumbering { get; }
        ISectionHeader AddHeader();
        ISectionFooter AddFooter();
    }

    public interface ISectionHeader
    {
        bool Repeat { get; set; }
        float Height { get; set; }
        Text.IText AddText(float x, float y);
    }

    public interface ISectionFooter
    {
        float Height { get; set; }
        Text.IText AddText(float x, float y);
        ICanvas AddCanvas(float x, float y);
    }

    public class PageMargins
    {
        public float Left { get; set; }
        public float Top { get; set; }
        public float Right { get; set; }
        public float Bottom { get; set; }
        public float All { set { Left = Top = Right = Bottom = value; } }
    }

    public class PageNumbering
    {
        public Text.Style Style { get; } = new Text.Style(new Graphics.Font("Arial", 8), Graphics.Brushes.Black);
        public bool SkipFirst { get; set; }
        public string Template { get; set; } = "[Page #]";
        public float OffsetX { get; set; }
        public float OffsetY { get; set; }
        public TextAlignment Alignment { get; } = new TextAlignment(Align.Right, Align.Bottom);
    }

    // A header or footer band: text blocks and canvases at offsets inside it.
    internal class Band : ISectionHeader, ISectionFooter
    {
        internal readonly List<Text.TextImpl> Texts = new List<Text.TextImpl>();
        internal readonly List<Canvas> Canvases = new List<Canvas>();
        public bool Repeat { get; set; } = true;
        public float Height { get; set; }

        public Text.IText AddText(float x, float y)
        {
            var text = new Text.TextImpl(x, y);
            Texts.Add(text);
            return text;
        }

        public ICanvas AddCanvas(float x, float y)
        {
            var canvas = new Canvas(x, y);
            Canvases.Add(canvas);
            return canvas;
        }
    }

    // A table laid into the section's body; rows flow over as many pages as they need.
    internal class Table
    {
        internal string[] Captions;
        internal float[] Widths;
        internal readonly List<string[]> Rows = new List<string[]>();
        internal Graphics.Font Font;
    }

    internal class SectionImpl : ISection
    {
        internal Band Header, Footer;
        internal readonly List<Table> Tables = new List<Table>();
        internal PageSize PageSize = PageSizes.Letter;
        internal PageOrientation Orientation = PageOrientation.Portrait;

        public PageMargins PageMargins { get; } = new PageMargins();
        public PageNumbering PageNumbering { get; } = new PageNumbering();
        public ISectionHeader AddHeader() => Header = new Band();
        public ISectionFooter AddFooter() => Footer = new Band();
    }
}
