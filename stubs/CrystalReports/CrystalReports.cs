// Stand-in for the Crystal Reports runtime (which can't be had here): a report document bound to
// a data set, whose pages are plain text, a viewer control that shows those pages, and printing
// that writes what would be printed into the Prints folder beside the program
// (Prints/<report>-<time>.txt). How a record reads is up to each report class (FormatRecord).
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : System.ComponentModel.Component
    {
        public object DataSource { get; private set; }

        public virtual void SetDataSource(object dataSet)
        {
            DataSource = dataSet;
        }

        /// <summary>The rows of the first table of the data set (or the table) bound to the report.</summary>
        public IEnumerable<DataRow> Records
        {
            get
            {
                DataTable table = DataSource as DataTable ?? (DataSource as DataSet)?.Tables.Cast<DataTable>().FirstOrDefault();
                return table == null ? Enumerable.Empty<DataRow>() : table.Rows.Cast<DataRow>();
            }
        }

        /// <summary>How many records a page holds (labels hold many).</summary>
        protected virtual int RecordsPerPage => 1;

        /// <summary>The text of one record: its text columns, one a line.</summary>
        protected virtual string FormatRecord(DataRow row)
        {
            return string.Join(Environment.NewLine, row.Table.Columns.Cast<DataColumn>().Where(c => c.DataType == typeof(string)).Select(c => Text(row[c])));
        }

        /// <summary>A field as it prints: rich text reads as its plain text, and nulls as nothing.</summary>
        protected static string Text(object value)
        {
            string s = value == null || value == DBNull.Value ? "" : value.ToString();
            if (!s.StartsWith(@"{\rtf", StringComparison.Ordinal))
            {
                return s;
            }
            using (RichTextBox rtf = new RichTextBox())
            {
                rtf.Rtf = s;
                return rtf.Text;
            }
        }

        public IList<string> RenderPages()
        {
            List<string> pages = new List<string>();
            List<DataRow> rows = Records.ToList();
            for (int i = 0; i < rows.Count; i += RecordsPerPage)
            {
                pages.Add(string.Join(Environment.NewLine + new string('-', 40) + Environment.NewLine, rows.Skip(i).Take(RecordsPerPage).Select(FormatRecord)));
            }
            return pages;
        }
    }

    public class ReportClass : ReportDocument
    {
    }
}

namespace CrystalDecisions.Windows.Forms
{
    using CrystalDecisions.CrystalReports.Engine;

    public class CrystalReportViewer : UserControl
    {
        private readonly TextBox view = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, WordWrap = false, Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9) };
        private object reportSource;

        public CrystalReportViewer()
        {
            Controls.Add(view);
        }

        public int ActiveViewIndex { get; set; }
        public bool DisplayGroupTree { get; set; }

        public object ReportSource
        {
            get { return reportSource; }
            set { reportSource = value; ShowPages(); }
        }

        private string PagesText()
        {
            ReportDocument report = reportSource as ReportDocument;
            if (report == null)
            {
                return "";
            }
            IList<string> pages = report.RenderPages();
            return string.Join(Environment.NewLine + Environment.NewLine + new string('=', 40) + Environment.NewLine + Environment.NewLine,
                pages.Select((p, i) => "Page " + (i + 1) + " of " + pages.Count + Environment.NewLine + Environment.NewLine + p));
        }

        private void ShowPages()
        {
            view.Text = PagesText().Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            ShowPages();
            base.OnVisibleChanged(e);
        }

        /// <summary>Prints the report: its pages are written to Prints/ beside the program.</summary>
        public void PrintReport()
        {
            string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prints");
            Directory.CreateDirectory(folder);
            string name = (reportSource == null ? "report" : reportSource.GetType().Name) + "-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".txt";
            File.WriteAllText(Path.Combine(folder, name), PagesText(), Encoding.UTF8);
        }
    }
}
