// Stand-in for Microsoft.Reporting.WinForms (the ReportViewer control, Microsoft.ReportViewer.WinForms.dll),
// which no package here serves. It holds only the members 003's DFMReport2/Form1 calls. The report
// layouts (.rdlc) are not shipped, so RefreshReport draws no layout: it lists the report parameters
// and the rows of the first data source in a grid.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public enum ZoomMode { FullPage, PageWidth, Percent }

    public class ReportDataSource
    {
        public ReportDataSource() { }
        public ReportDataSource(string name, object dataSourceValue)
        {
            Name = name;
            Value = dataSourceValue;
        }
        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportParameter
    {
        public ReportParameter(string name, string value)
        {
            Name = name;
            Values = new List<string> { value };
        }
        public string Name { get; set; }
        public List<string> Values { get; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource> { }

    public class LocalReport
    {
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();
        public string ReportEmbeddedResource { get; set; }
        public string ReportPath { get; set; }
        public bool EnableExternalImages { get; set; }
        public List<ReportParameter> Parameters { get; } = new List<ReportParameter>();

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter p in parameters)
            {
                Parameters.RemoveAll(q => q.Name == p.Name);
                Parameters.Add(p);
            }
        }
    }

    public class ReportViewer : UserControl
    {
        readonly Label header = new Label { Dock = DockStyle.Top, AutoSize = true };
        readonly DataGridView grid = new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false,
            AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells,
        };

        public ReportViewer()
        {
            grid.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            // Mono's grid ignores AutoSizeRowsMode.AllCells: each row is made as high as its tallest cell's lines.
            grid.DataBindingComplete += (s, e) =>
            {
                foreach (DataGridViewRow r in grid.Rows)
                    r.Height = Math.Max(r.Height, r.Cells.Cast<DataGridViewCell>().Max(c => TextRenderer.MeasureText(Convert.ToString(c.Value), grid.Font,
                        new System.Drawing.Size(c.OwningColumn.Width - 6, 0), TextFormatFlags.WordBreak).Height) + 6);
            };
            Controls.Add(grid);
            Controls.Add(header);
        }

        public LocalReport LocalReport { get; } = new LocalReport();
        public ZoomMode ZoomMode { get; set; }

        /// <summary>The rows shown: the table of the first data source (null when it holds none).</summary>
        public DataTable ShownTable { get; private set; }

        public void RefreshReport()
        {
            header.Text = string.Join(Environment.NewLine, LocalReport.Parameters.Select(p => string.Join(Environment.NewLine, p.Values)));
            object value = LocalReport.DataSources.FirstOrDefault()?.Value;
            if (value is BindingSource bs) value = bs.DataSource;
            ShownTable = value as DataTable ?? (value as DataSet)?.Tables.Cast<DataTable>().FirstOrDefault();
            grid.DataSource = ShownTable;
        }
    }
}
