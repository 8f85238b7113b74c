// Stand-in for Microsoft.Office.Interop.Excel (Excel is a host program that can't be had here).
// It takes the calls the purchase flow makes: it reads a workbook saved as tab-separated text,
// keeps the cells written, and on Save writes every cell of each sheet beside the workbook
// as plain text (<workbook>.txt, one "sheet!cell<TAB>value" line a cell, by row and column).
namespace Microsoft.Office.Interop.Excel
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Text;

    public interface Application
    {
        bool Visible { get; set; }
        bool UserControl { get; set; }
        Workbooks Workbooks { get; }
        void Quit();
    }

    public class ApplicationClass : Application
    {
        private readonly Workbooks _workbooks = new Workbooks();

        public bool Visible { get; set; }
        public bool UserControl { get; set; }
        public Workbooks Workbooks { get { return _workbooks; } }

        public void Quit()
        {
            _workbooks.Clear();
        }
    }

    public class Workbooks
    {
        private readonly List<Workbook> _open = new List<Workbook>();

        /// <summary>
        /// Every argument but Filename is ignored, and the file is read as tab-separated text into
        /// a single sheet. Excel instead opens real workbook formats and honours options such as
        /// ReadOnly and Password.
        /// </summary>
        public Workbook Open(string Filename, object UpdateLinks, object ReadOnly, object Format, object Password,
            object WriteResPassword, object IgnoreReadOnlyRecommended, object Origin, object Delimiter, object Editable,
            object Notify, object Converter, object AddToMru, object Local, object CorruptLoad)
        {
            Workbook workbook = new Workbook(Filename);
            _open.Add(workbook);
            return workbook;
        }

        /// <summary>Index counts from 1, as in Excel.</summary>
        public Workbook get_Item(object Index)
        {
            return _open[Convert.ToInt32(Index) - 1];
        }

        internal void Clear()
        {
            _open.Clear();
        }
    }

    public class Workbook
    {
        private readonly string _path;
        private readonly Sheets _sheets = new Sheets();

        private static readonly char[] Letters = "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray();

        internal Workbook(string path)
        {
            _path = path;
            Worksheet sheet = _sheets.Add();
            string[] rows = File.ReadAllLines(path, Encoding.UTF8);
            for (int row = 0; row < rows.Length; row++)
            {
                string[] values = rows[row].Split('\t');
                for (int column = 0; column < values.Length; column++)
                {
                    if (values[column].Length > 0)
                        sheet.Cells[Worksheet.CellName(row, column)] = values[column];
                }
            }
        }

        public Sheets Worksheets { get { return _sheets; } }

        /// <summary>
        /// Unlike Excel, which rewrites the workbook file, this stub leaves that file untouched and
        /// writes its cells to a separate .txt beside it.
        /// </summary>
        public void Save()
        {
            StringBuilder text = new StringBuilder();
            for (int i = 1; i <= _sheets.Count; i++)
            {
                Dictionary<string, object> cells = ((Worksheet)_sheets.get_Item(i)).Cells;
                foreach (KeyValuePair<string, object> cell in cells.OrderBy(c => int.Parse(c.Key.TrimStart(Letters)))
                    .ThenBy(c => c.Key.Length).ThenBy(c => c.Key, StringComparer.Ordinal))
                    text.AppendFormat("{0}!{1}\t{2}", i, cell.Key, cell.Value).AppendLine();
            }
            File.WriteAllText(_path + ".txt", text.ToString(), Encoding.UTF8);
        }
    }

    public class Sheets
    {
        private readonly List<Worksheet> _sheets = new List<Worksheet>();

        public int Count { get { return _sheets.Count; } }

        /// <summary>Index counts from 1, as in Excel.</summary>
        public object get_Item(object Index)
        {
            return _sheets[Convert.ToInt32(Index) - 1];
        }

        internal Worksheet Add()
        {
            Worksheet sheet = new Worksheet();
            _sheets.Add(sheet);
            return sheet;
        }
    }

    public class Worksheet
    {
        /// <summary>Cells by name (A1, C23, ...).</summary>
        internal readonly Dictionary<string, object> Cells = new Dictionary<string, object>();

        /// <summary>
        /// Cell2 is ignored, so the range is always the single cell Cell1, whereas Excel spans
        /// Cell1 to Cell2.
        /// </summary>
        public Range get_Range(object Cell1, object Cell2)
        {
            return new Range(this, Convert.ToString(Cell1).ToUpperInvariant());
        }

        internal static string CellName(int row, int column)
        {
            string letters = "";
            for (int n = column + 1; n > 0; n = (n - 1) / 26)
                letters = (char)('A' + (n - 1) % 26) + letters;
            return letters + (row + 1);
        }
    }

    public class Range
    {
        private readonly Worksheet _sheet;
        private readonly string _cell;

        internal Range(Worksheet sheet, string cell)
        {
            _sheet = sheet;
            _cell = cell;
        }

        public object Value2
        {
            set { _sheet.Cells[_cell] = value; }
        }
    }
}
