// Stand-in for SAP Crystal Reports for .NET: ReportDocument (CrystalDecisions.CrystalReports.Engine) and
// CrystalReportViewer (CrystalDecisions.Windows.Forms), with only the members 001 frmUserRegistration uses.
// The viewer is a plain grid that shows the rows bound to the report; no report layout is rendered.
using System;
using System.Data;
using System.IO;
using System.Windows.Forms;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument
    {
        public object DataSource { get; private set; }

        public void Load(string filename)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("Load report failed.", filename);
        }

        public void SetDataSource(DataSet dataSet) { DataSource = dataSet; }
    }
}

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : UserControl
    {
        readonly DataGridView grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false };
        object source;

        public CrystalReportViewer() { Controls.Add(grid); }

        public int ActiveViewIndex { get; set; }
        public bool DisplayGroupTree { get; set; }
        public string SelectionFormula { get; set; }
        public string ViewTimeSelectionFormula { get; set; }

        public object ReportSource
        {
            get { return source; }
            set
            {
                source = value;
                var ds = (value as CrystalDecisions.CrystalReports.Engine.ReportDocument)?.DataSource as DataSet;
                grid.DataSource = ds != null && ds.Tables.Count > 0 ? ds.Tables[0] : null;
            }
        }
    }
}
