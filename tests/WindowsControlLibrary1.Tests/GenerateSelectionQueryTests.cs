/*
 * These tests check the filter text that GenerateSelectionQuery builds from two condition rows.
 * Each fact fills the control from a three-field table of display name, column name and type
 * letter, then sets the rows through child controls found by name and compares what GenerateQuery
 * returns. Operators are picked by list index, so the expected strings tie indices to operators: 1
 * to =, 4 to >, 6 to >=, 7 to a contains LIKE and 9 to a starts-with LIKE.
 */
using System;
using System.Data;
using System.Windows.Forms;
using WindowsControlLibrary1;
using Xunit;

public class GenerateSelectionQueryTests
{
    // Hosts the control on a shown form, as a program does, fills it from a field table and sets both rows.
    static string Query(string field1, int op1, string value1, string cond = "", string field2 = null, int op2 = 0, string value2 = "")
    {
        var fields = new DataTable();
        fields.Columns.Add("ShowName"); fields.Columns.Add("ActualField"); fields.Columns.Add("Type");
        fields.Rows.Add("Name", "Name", "T");
        // The displayed name Quantity stands for the column Qty, which is the name the expected
        // queries contain.
        fields.Rows.Add("Quantity", "Qty", "N");
        fields.Rows.Add("Birth date", "DOB", "D");
        using (var form = new Form())
        {
            var q = new GenerateSelectionQuery();
            form.Controls.Add(q);
            Assert.True(q.InitControl(fields, "Test"));
            form.Show();
            // Lookup goes by each child's Name, so a misspelt name gives null and fails on first
            // use.
            Func<string, Control> c = n => q.Controls[n];
            ((ComboBox)c("comboBoxSelectField1")).Text = field1;
            ((ComboBox)c("comboBoxSelectOperator1")).SelectedIndex = op1;
            c("textBoxValue1").Text = value1;
            ((ComboBox)c("comboBoxSelectCond")).Text = cond;
            if (field2 != null) ((ComboBox)c("comboBoxSelectField2")).Text = field2;
            ((ComboBox)c("comboBoxSelectOperator2")).SelectedIndex = op2;
            c("textBoxValue2").Text = value2;
            return q.GenerateQuery();
        }
    }

    [Fact]
    public void TextFieldContains()
    {
        Assert.Equal("Name LIKE '%ab%' ", Query("Name", 7, "ab"));
    }

    [Fact]
    public void NumberGreaterThan()
    {
        Assert.Equal("Qty > 5 ", Query("Quantity", 4, "5"));
    }

    [Fact]
    public void TwoConditionsJoinedWithAnd()
    {
        Assert.Equal("Qty > 5 And Name LIKE 'ab%' ", Query("Quantity", 4, "5", "And", "Name", 9, "ab"));
    }

    [Fact]
    public void QuoteInValueIsDoubled()
    {
        // A single quote in the value is expected doubled inside the quoted literal.
        Assert.Equal("Name = 'O''Brien' ", Query("Name", 1, "O'Brien"));
    }

    [Fact]
    public void ValidDateIsQuoted()
    {
        Assert.Equal("DOB >= '15-Jan-2024' ", Query("Birth date", 6, "15-Jan-2024"));
    }

    [Fact]
    public void InvalidDateGivesEmpty()
    {
        // February 2024 has no 31st, so the whole result is expected to be empty rather than a
        // partial clause.
        Assert.Equal("", Query("Birth date", 1, "31-Feb-2024"));
    }

    [Fact]
    public void UnusedSecondRowDateKeepsFirstCondition()
    {
        Assert.Equal("Name = 'ab' ", Query("Name", 1, "ab", "", "Birth date", 0, ""));
    }

    [Fact]
    public void TextInNumberFieldIsNotTakenForNoFilter()
    {
        // An unparsable number is expected to throw rather than return an empty string, which
        // would read as no filter.
        Assert.Throws<FormatException>(() => Query("Quantity", 4, "abc"));
    }
}
