// Stand-in for Microsoft.Office.Interop.Excel (Excel automation): workbooks are real .xlsx files read and written with ClosedXML;
// a workbook opened and made visible is shown by the system's default program for the file, where there is one.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// Excel automation backed by ClosedXML workbooks: Workbooks lists the open workbooks, each
    /// reads its file only when its sheets are first asked for and writes the whole workbook on
    /// SaveAs or on Close asked to save, while Worksheet and Range turn Excel's cell, column, style
    /// and border calls into ClosedXML ranges; only the members and enum values shown exist.
    /// </summary>
    public enum XlHAlign { xlHAlignCenter = -4108 }
    public enum XlBordersIndex { xlDiagonalDown = 5, xlDiagonalUp = 6, xlEdgeLeft = 7, xlEdgeTop = 8, xlEdgeBottom = 9, xlEdgeRight = 10 }
    public enum XlLineStyle { xlContinuous = 1, xlLineStyleNone = -4142 }
    public enum XlColorIndex { xlColorIndexAutomatic = -4105 }
    public enum XlReferenceStyle { xlA1 = 1 }
    public enum XlSaveAsAccessMode { xlNoChange = 1 }
    public enum XlFileFormat { xlWorkbookDefault = 51 }

    public class _Application
    {
        private bool visible;

        public Workbooks Workbooks { get; } = new Workbooks();

        /// <summary>The sheets of the active workbook (the last one opened or added).</summary>
        public Sheets Worksheets
        {
            get { return Workbooks.Aperti[Workbooks.Aperti.Count - 1].Worksheets; }
        }

        public bool Visible
        {
            get { return visible; }
            set
            {
                visible = value;
                if (visible)
                {
                    foreach (Workbook workbook in Workbooks.Aperti)
                    {
                        try
                        {
                            Process.Start(workbook.Percorso);
                        }
                        catch (System.ComponentModel.Win32Exception)
                        {
                            // no program opens the file here: it is not shown
                        }
                    }
                }
            }
        }

        public void Quit()
        {
            foreach (Workbook workbook in Workbooks.Aperti)
            {
                workbook.Libro?.Dispose();
            }
            Workbooks.Aperti.Clear();
        }
    }

    public class Application : _Application
    {
    }

    public class ApplicationClass : Application
    {
    }

    public class Workbooks
    {
        internal readonly List<Workbook> Aperti = new List<Workbook>();

        /// <summary>
        /// Every argument but Filename is ignored, so ReadOnly, Password or Format have no effect
        /// here, unlike Excel, which honours them.
        /// </summary>
        public Workbook Open(string Filename, object UpdateLinks, object ReadOnly, object Format, object Password, object WriteResPassword,
            object IgnoreReadOnlyRecommended, object Origin, object Delimiter, object Editable, object Notify, object Converter,
            object AddToMru, object Local, object CorruptLoad)
        {
            if (!File.Exists(Filename))
            {
                throw new FileNotFoundException("Impossibile trovare il file.", Filename);
            }
            Workbook workbook = new Workbook(Path.GetFullPath(Filename), null);
            Aperti.Add(workbook);
            return workbook;
        }

        /// <summary>A new workbook with one empty sheet.</summary>
        public Workbook Add(object Template)
        {
            // Template is ignored, unlike Excel, which bases the new workbook on it; the one sheet
            // is always named Foglio1.
            XLWorkbook libro = new XLWorkbook();
            libro.Worksheets.Add("Foglio1");
            Workbook workbook = new Workbook(null, libro);
            Aperti.Add(workbook);
            return workbook;
        }
    }

    public class _Workbook
    {
        private XLWorkbook libro;

        internal _Workbook(string percorso, XLWorkbook libro)
        {
            Percorso = percorso;
            this.libro = libro;
        }

        internal string Percorso { get; private set; }

        /// <summary>The file is read when its sheets are first asked for.</summary>
        internal XLWorkbook Libro
        {
            get
            {
                if (libro == null && Percorso != null)
                {
                    libro = new XLWorkbook(new MemoryStream(File.ReadAllBytes(Percorso)));
                }
                return libro;
            }
        }

        public Sheets Worksheets
        {
            get { return new Sheets(Libro); }
        }

        public object ActiveSheet
        {
            // Always the first sheet, unlike Excel, which gives the sheet active in the workbook's
            // window.
            get { return new Worksheet(Libro.Worksheets.First()); }
        }

        public bool ReadOnly
        {
            get { return Percorso != null && new FileInfo(Percorso).IsReadOnly; }
        }

        public void SaveAs(object Filename, object FileFormat, object Password, object WriteResPassword, object ReadOnlyRecommended,
            object CreateBackup, XlSaveAsAccessMode AccessMode, object ConflictResolution, object AddToMru, object TextCodepage,
            object TextVisualLayout, object Local)
        {
            // FileFormat, AccessMode and the password arguments are ignored: the file always gets
            // ClosedXML's .xlsx content, unlike Excel, which writes the format asked for.
            Percorso = Path.GetFullPath((string)Filename);
            Salva();
        }

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            // Filename is ignored here, unlike Excel, which saves the workbook under that name
            // when one is given.
            if (SaveChanges is bool && (bool)SaveChanges && Percorso != null)
            {
                Salva();
            }
            libro?.Dispose();
            libro = null;
        }

        private void Salva()
        {
            // written through a stream: the file keeps the name it was given (e.g. .xls), as Excel does
            MemoryStream stream = new MemoryStream();
            Libro.SaveAs(stream);
            File.WriteAllBytes(Percorso, stream.ToArray());
        }
    }

    public class Workbook : _Workbook
    {
        internal Workbook(string percorso, XLWorkbook libro) : base(percorso, libro)
        {
        }
    }

    public class Sheets : IEnumerable
    {
        private readonly XLWorkbook libro;

        internal Sheets(XLWorkbook libro)
        {
            this.libro = libro;
        }

        /// <summary>A sheet by its position (from 1) or its name.</summary>
        public object get_Item(object Index)
        {
            return new Worksheet(Index is string ? libro.Worksheet((string)Index) : libro.Worksheet(Convert.ToInt32(Index)));
        }

        [System.Runtime.CompilerServices.IndexerName("Elemento")]
        public dynamic this[object Index]
        {
            get { return get_Item(Index); }
        }

        public IEnumerator GetEnumerator()
        {
            return libro.Worksheets.Select(foglio => new Worksheet(foglio)).GetEnumerator();
        }
    }

    public class _Worksheet
    {
        internal readonly IXLWorksheet Foglio;

        internal _Worksheet(IXLWorksheet foglio)
        {
            Foglio = foglio;
        }

        public string Name
        {
            get { return Foglio.Name; }
            set { Foglio.Name = value; }
        }

        /// <summary>Every cell of the sheet: Cells[row, column] is one cell, column by number or letters.</summary>
        public Range Cells
        {
            get { return new Range(Foglio, 1, 1, false); }
        }

        /// <summary>Columns[n] or Columns["A:B"] are whole columns.</summary>
        public Range Columns
        {
            get { return new Range(Foglio, 1, 1, true); }
        }

        public Range get_Range(object Cell1, object Cell2)
        {
            string indirizzo = Cell2 is string ? Cell1 + ":" + Cell2 : (string)Cell1;
            IXLRange area = Foglio.Range(indirizzo.Replace("$", ""));
            return new Range(Foglio, area.FirstCell().Address.RowNumber, area.FirstCell().Address.ColumnNumber, false,
                area.LastCell().Address.RowNumber, area.LastCell().Address.ColumnNumber);
        }
    }

    public class Worksheet : _Worksheet
    {
        internal Worksheet(IXLWorksheet foglio) : base(foglio)
        {
        }
    }

    /// <summary>A block of cells (rows riga..rigaFine, columns colonna..colonnaFine), or whole columns.</summary>
    public class Range
    {
        private readonly IXLWorksheet foglio;
        private readonly bool colonneIntere;
        private readonly int rigaFine, colonnaFine;

        internal Range(IXLWorksheet foglio, int riga, int colonna, bool colonneIntere, int rigaFine = 0, int colonnaFine = 0)
        {
            this.foglio = foglio;
            Row = riga;
            Column = colonna;
            this.colonneIntere = colonneIntere;
            this.rigaFine = Math.Max(riga, rigaFine);
            this.colonnaFine = Math.Max(colonna, colonnaFine);
        }

        public int Row { get; }

        public int Column { get; }

        private IXLRange Area
        {
            get { return colonneIntere ? foglio.Range(1, Column, XLHelper.MaxRowNumber, colonnaFine) : foglio.Range(Row, Column, rigaFine, colonnaFine); }
        }

        private IXLCell Cella
        {
            get { return foglio.Cell(Row, Column); }
        }

        /// <summary>On Cells: the cell at [row, column]; on Columns: the columns [n] or ["A:B"]. Setting it sets the cell's value.</summary>
        public dynamic this[object RowIndex, object ColumnIndex]
        {
            get { return Elemento(RowIndex, ColumnIndex); }
            set { Elemento(RowIndex, ColumnIndex).FormulaR1C1 = value; }
        }

        private Range Elemento(object RowIndex, object ColumnIndex)
        {
            if (colonneIntere)
            {
                if (RowIndex is string)
                {
                    IXLRange colonne = foglio.Range(((string)RowIndex).Replace("$", ""));
                    return new Range(foglio, 1, colonne.FirstColumn().ColumnNumber(), true, 0, colonne.LastColumn().ColumnNumber());
                }
                return new Range(foglio, 1, Convert.ToInt32(RowIndex), true);
            }
            int colonna = ColumnIndex is string ? XLHelper.GetColumnNumberFromLetter((string)ColumnIndex) : Convert.ToInt32(ColumnIndex);
            return new Range(foglio, Convert.ToInt32(RowIndex), colonna, false);
        }

        /// <summary>The cell's content as Excel shows it in the formula bar ("" for an empty cell).</summary>
        public object FormulaR1C1
        {
            get { return Cella.HasFormula ? "=" + Cella.FormulaR1C1 : Cella.Value.ToString(); }
            // The value is stored as it is, not parsed: a string such as "=A1+1" becomes text
            // here, unlike Excel, which takes it as a formula.
            set { Area.Value = XLCellValue.FromObject(value, null); }
        }

        /// <summary>The cell's text as displayed.</summary>
        public object Text
        {
            get { return Cella.GetFormattedString(); }
        }

        public Range Columns
        {
            get { return this; }
        }

        /// <summary>The cell to the right.</summary>
        public Range Next
        {
            get { return new Range(foglio, Row, colonnaFine + 1, colonneIntere); }
        }

        public Range EntireColumn
        {
            get { return new Range(foglio, 1, Column, true, 0, colonnaFine); }
        }

        public object HorizontalAlignment
        {
            // The value given is ignored and every block is centred, unlike Excel, which applies
            // the alignment passed.
            set { Area.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center; }
        }

        public object NumberFormat
        {
            set { Area.Style.NumberFormat.Format = (string)value; }
        }

        public object ColumnWidth
        {
            set { foglio.Columns(Column, colonnaFine).Width = Convert.ToDouble(value); }
        }

        public Interior Interior
        {
            get { return new Interior(Area.Style); }
        }

        public Font Font
        {
            get { return new Font(Area.Style); }
        }

        public Borders Borders
        {
            get { return new Borders(Area); }
        }

        /// <summary>Selection is the user's; nothing to do here.</summary>
        public object Select()
        {
            return true;
        }

        public object AutoFit()
        {
            foglio.Columns(Column, colonnaFine).AdjustToContents();
            return true;
        }

        /// <summary>The absolute A1 address ("$D$4", "$A$4:$D$4").</summary>
        public string get_Address(object RowAbsolute, object ColumnAbsolute, XlReferenceStyle ReferenceStyle, object External, object RelativeTo)
        {
            string inizio = Cella.Address.ToStringFixed();
            return rigaFine == Row && colonnaFine == Column ? inizio : inizio + ":" + foglio.Cell(rigaFine, colonnaFine).Address.ToStringFixed();
        }

        /// <summary>Excel's ColorIndex n (1-56) is entry n + 7 of the indexed palette; automatic is black.</summary>
        internal static XLColor Colore(object colorIndex)
        {
            int indice = Convert.ToInt32(colorIndex);
            return indice > 0 ? XLColor.FromIndex(indice + 7) : XLColor.Black;
        }
    }

    public class Interior
    {
        private readonly IXLStyle stile;

        internal Interior(IXLStyle stile)
        {
            this.stile = stile;
        }

        public object ColorIndex
        {
            set { stile.Fill.BackgroundColor = Range.Colore(value); }
        }
    }

    public class Font
    {
        private readonly IXLStyle stile;

        internal Font(IXLStyle stile)
        {
            this.stile = stile;
        }

        public object Bold
        {
            set { stile.Font.Bold = Convert.ToBoolean(value); }
        }

        public object Size
        {
            set { stile.Font.FontSize = Convert.ToDouble(value); }
        }

        public object ColorIndex
        {
            set { stile.Font.FontColor = Range.Colore(value); }
        }
    }

    public class Borders
    {
        private readonly IXLRange area;

        internal Borders(IXLRange area)
        {
            this.area = area;
        }

        public Border this[XlBordersIndex Index]
        {
            get { return new Border(area, Index); }
        }
    }

    /// <summary>One edge of a block: its line (continuous or none), weight (2 thin, -4138 medium, 4 thick) and colour.</summary>
    public class Border
    {
        private readonly IXLRange area;
        private readonly XlBordersIndex bordo;

        internal Border(IXLRange area, XlBordersIndex bordo)
        {
            this.area = area;
            this.bordo = bordo;
        }

        public object LineStyle
        {
            // Any style other than none draws a thin line, unlike Excel, which keeps dashed,
            // dotted and double styles.
            set { Imposta(Convert.ToInt32(value) == (int)XlLineStyle.xlLineStyleNone ? XLBorderStyleValues.None : XLBorderStyleValues.Thin); }
        }

        public object Weight
        {
            set
            {
                int peso = Convert.ToInt32(value);
                Imposta(peso == 4 ? XLBorderStyleValues.Thick : peso == -4138 ? XLBorderStyleValues.Medium : XLBorderStyleValues.Thin);
            }
        }

        public object ColorIndex
        {
            set
            {
                XLColor colore = Range.Colore(value);
                // The diagonals take no colour here, unlike Excel, where xlDiagonalDown and
                // xlDiagonalUp borders can be coloured.
                switch (bordo)
                {
                    case XlBordersIndex.xlEdgeLeft: area.FirstColumn().Style.Border.LeftBorderColor = colore; break;
                    case XlBordersIndex.xlEdgeTop: area.FirstRow().Style.Border.TopBorderColor = colore; break;
                    case XlBordersIndex.xlEdgeBottom: area.LastRow().Style.Border.BottomBorderColor = colore; break;
                    case XlBordersIndex.xlEdgeRight: area.LastColumn().Style.Border.RightBorderColor = colore; break;
                }
            }
        }

        private void Imposta(XLBorderStyleValues stile)
        {
            switch (bordo)
            {
                case XlBordersIndex.xlEdgeLeft: area.FirstColumn().Style.Border.LeftBorder = stile; break;
                case XlBordersIndex.xlEdgeTop: area.FirstRow().Style.Border.TopBorder = stile; break;
                case XlBordersIndex.xlEdgeBottom: area.LastRow().Style.Border.BottomBorder = stile; break;
                case XlBordersIndex.xlEdgeRight: area.LastColumn().Style.Border.RightBorder = stile; break;
                default:
                    area.Style.Border.DiagonalBorder = stile;
                    area.Style.Border.DiagonalUp = stile != XLBorderStyleValues.None && bordo == XlBordersIndex.xlDiagonalUp;
                    area.Style.Border.DiagonalDown = stile != XLBorderStyleValues.None && bordo == XlBordersIndex.xlDiagonalDown;
                    break;
            }
        }
    }
}
