using System;
using System.Data;
using System.Windows.Forms;
using WindowsControlLibrary1;

// Host's part only: a form holding GenerateSelectionQuery, filled from a field table
// (ShowName, ActualField, type code N = number, D = date, anything else = text),
// and a button that shows the WHERE text GenerateQuery builds.
static class Program
{
    [STAThread]
    static void Main()
    {
        var fields = new DataTable("Fields");
        fields.Columns.Add("ShowName"); fields.Columns.Add("ActualField"); fields.Columns.Add("FieldType");
        fields.Rows.Add("Deductee name", "DeducteeName", "T");
        fields.Rows.Add("PAN", "PanNo", "T");
        fields.Rows.Add("Amount paid", "PaymentAmount", "N");
        fields.Rows.Add("Date paid (dd-MMM-yyyy)", "DateAmountPaid", "D");

        var form = new Form { Text = "Selection query example", Width = 1000, Height = 150 };
        var query = new GenerateSelectionQuery { Left = 5, Top = 5 };
        var button = new Button { Text = "Generate query", Left = 15, Top = 80, Width = 150 };
        // A value the field's type cannot take (text in a number field) raises; the host shows why.
        button.Click += (s, e) =>
        {
            try { MessageBox.Show("WHERE " + query.GenerateQuery(), form.Text); }
            catch (Exception ex) { MessageBox.Show(ex.Message, form.Text); }
        };
        form.Controls.Add(query);
        form.Controls.Add(button);
        query.InitControl(fields, form.Name);
        Application.Run(form);
    }
}
