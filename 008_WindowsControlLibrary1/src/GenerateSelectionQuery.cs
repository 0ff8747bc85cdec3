/*
 * A WinForms user control that builds a SQL-style filter condition from two rows of controls, each
 * with a field, an operator and a value, joined by an And/OR choice. InitControl must run first:
 * it binds both field combos to a caller-supplied DataTable and records each row's type code in
 * dtype. GenerateQuery then reads the controls, turns each operator index into SQL text through
 * OpTable, and joins the fragments. GenerateQuery returns an empty string when a date is invalid
 * or the first row is unused.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using GenricClass;

namespace WindowsControlLibrary1
{
    public class GenerateSelectionQuery : UserControl
    {
        #region Members

        /// <summary>
        /// This is a hashtable holding operator values.
        /// The operator passed from form is an integer.
        /// With the help of this hashtable it is 
        /// converted to corresponding string.
        /// </summary>
        Hashtable OpTable = new Hashtable();

        /// <summary>
        /// Built up by GenerateQuery and reset to empty at the start of each call.
        /// </summary>
        String Ssql;
        /// <summary>
        /// One type code per field-combo row, in the same order as the rows, placeholder included.
        /// "N" is written unquoted, "D" is date-checked, and anything else is quoted as text.
        /// </summary>
        string[] dtype;

        #endregion

        #region Constructor
        public GenerateSelectionQuery()
        {
            InitializeComponent();
    
            // Keys match the item order of both operator combos, so changing either list means
            // changing this table too. Keys 7 to 10 already contain the opening quote, and some
            // also contain a leading %, so the value is appended straight after them. For example,
            // key 7 with value ab gives LIKE '%ab%' and key 9 gives LIKE 'ab%'.
            OpTable.Add(0, "");
            OpTable.Add(1, "=");
            OpTable.Add(2, "<>");
            OpTable.Add(3, "<");
            OpTable.Add(4, ">");
            OpTable.Add(5, "<=");
            OpTable.Add(6, ">=");
            OpTable.Add(7, "LIKE '%");
            OpTable.Add(8, "NOT LIKE '%");
            OpTable.Add(9, "LIKE '");
            OpTable.Add(10, "LIKE '%");
            comboBoxSelectOperator1.SelectedIndex = 0;
            comboBoxSelectOperator2.SelectedIndex = 0;
        }
        #endregion

        //initial state of the user control loading
        private void GenerateSelectionQuery_Load(object sender, EventArgs e)
        {
            // The blank first item means no joiner is used until And or OR is picked.
            comboBoxSelectCond.SelectedIndex = 0;   
        }
        
        
         public bool InitControl(System.Data.DataTable combosrc, string FormName)
         {
             try
             {
                 // The placeholder row goes into the caller's own table at index 0, with an empty
                 // type code. This keeps combo index i and dtype[i] pointing at the same row.
                 System.Data.DataRow dr = combosrc.NewRow();
                 dr.ItemArray = new string[] { "--Select Field--", "", "" };
                 combosrc.Rows.InsertAt(dr, 0);
                 comboBoxSelectField1.Items.Clear();
                 comboBoxSelectField2.Items.Clear();

                 System.Data.DataTable dt2 = new System.Data.DataTable("ForCombo2");

                 //create a copy of the combobox1 values for combobox2  
                 dt2 = combosrc.Copy();
                 // The copy gives the second combo its own data source. If both combos were bound
                 // to one table, they would share a binding position and move together.
                 dt2.TableName = "ForCombo2";

                 comboBoxSelectField1.DataSource = combosrc;
                 comboBoxSelectField1.DisplayMember = "ShowName";
                 comboBoxSelectField1.ValueMember = "ActualField";
                 dtype = new string[combosrc.Rows.Count];

                 comboBoxSelectField2.DataSource = dt2;
                 comboBoxSelectField2.DisplayMember = "ShowName";
                 comboBoxSelectField2.ValueMember = "ActualField";
                 for (int i = 0; i < combosrc.Rows.Count; i++)
                 {
                     // Column 2 of each row holds the type code.
                     dtype[i] = combosrc.Rows[i].ItemArray.GetValue(2).ToString();
                 }
                 return true;
             }
             catch
             {
                 // Any failure here is reported only as false.
                 return false;
             }
         }
        /// <summary>
        /// Reads field, operator and value from each row, maps the operator index through OpTable,
        /// and chooses the quoting from dtype. Row 2 is appended only when row 1 produced text.
        /// </summary>
        public string GenerateQuery()
        {
            GenricClass.DateFormat df = new DateFormat();
            Ssql = "";
            string TailSql;
            // Both dates are checked before anything is built, the second row's only when its
            // operator is not None. && binds tighter than ||, so each line is one field's test.
            if ((dtype[comboBoxSelectField1.SelectedIndex] == "D") && !df.Dateformatcheck(textBoxValue1.Text) || 
                (comboBoxSelectOperator2.SelectedIndex != 0) && (dtype[comboBoxSelectField2.SelectedIndex] == "D") && !df.Dateformatcheck(textBoxValue2.Text) )
            {
                // A date that fails the check gives an empty result rather than a partial
                // condition.
                return "";
            }
            TailSql = "";
            //this condition ensures the user has selected an option

            if (comboBoxSelectField1.Text != "--Select Field--")
            {

                //this condition will check if the user has choosen , opeator other the CONTAINS
                //becuse contians uses % as well
                if (comboBoxSelectOperator1.SelectedIndex < 7)
                {
                    // For example, field Age with operator 4 and value 30 gives "Age > 30 ".
                    if ((dtype[comboBoxSelectField1.SelectedIndex] == "N"))
                    {
                        // Numbers go in unquoted. int.Parse throws on non-numeric text, and
                        // the exception goes on to the caller.
                        Ssql = comboBoxSelectField1.SelectedValue + " " + OpTable[comboBoxSelectOperator1.SelectedIndex] + " " + int.Parse(textBoxValue1.Text) + " ";
                    }
                    else if ((dtype[comboBoxSelectField1.SelectedIndex] == "D")  )
                    {
                        if (!df.Dateformatcheck(textBoxValue1.Text))
                        {
                            Ssql = "";
                        }
                        else
                        {
                            // Single quotes are doubled, so O'Brien is written as 'O''Brien'.
                            Ssql = comboBoxSelectField1.SelectedValue + " " + OpTable[comboBoxSelectOperator1.SelectedIndex] + " '" + textBoxValue1.Text.Replace("'","''") + "' ";
                        }
                    }
                    else
                    {
                         Ssql = comboBoxSelectField1.SelectedValue + " " + OpTable[comboBoxSelectOperator1.SelectedIndex] + " '" + textBoxValue1.Text.Replace("'", "''") + "' ";
                    }
                }
                //if the operator in cains, then % symbol will be used
                else if (comboBoxSelectOperator1.SelectedIndex < 10)
                {
                    // The value sits between the quote-and-% prefix from OpTable and a closing %'.
                    // For example, key 8 with value x gives NOT LIKE '%x%'.
                    Ssql = comboBoxSelectField1.SelectedValue + " " + OpTable[comboBoxSelectOperator1.SelectedIndex] + textBoxValue1.Text.Replace("'", "''") + "%' ";
                }
                else if (comboBoxSelectOperator1.SelectedIndex == 10)
                {
                    // Only key 10, "Ends with", gets no trailing %, so the pattern is anchored at
                    // the end.
                    Ssql = comboBoxSelectField1.SelectedValue + " " + OpTable[comboBoxSelectOperator1.SelectedIndex] + textBoxValue1.Text.Replace("'", "''") + "' ";
                }

            }

            //this will check if the operator is none, then no query is valid
            if (comboBoxSelectOperator1.SelectedIndex == 0)
            {
                // If the operator is None, row 1 is dropped even when a field and value are set.
                Ssql = "";
            }



            //this condition ensures the user has selected an option
            if ((comboBoxSelectOperator2.Text != "-- None --") && (comboBoxSelectField2.Text != "--Select Field--"))
            {

                //this condition will check if the user has choosen , opeator other the CONTAINS
                //becuse contians uses % as well
                if (comboBoxSelectOperator2.SelectedIndex < 7)
                {
                    if ((dtype[comboBoxSelectField2.SelectedIndex] == "N"))
                    {
                        TailSql = comboBoxSelectField2.SelectedValue + " " + OpTable[comboBoxSelectOperator2.SelectedIndex] + " " + int.Parse(textBoxValue2.Text) + " ";
                    }
                    else
                    {
                        // Row 2 has no separate date branch. Its dates were already checked at the
                        // top of the method and are then quoted here as text.
                        TailSql = comboBoxSelectField2.SelectedValue + " " + OpTable[comboBoxSelectOperator2.SelectedIndex] + " '" + textBoxValue2.Text.Replace("'", "''") + "' ";
                    }
                }
                //treat the contain cadition diffrently
                //ie insert % in the between the Inverted comma
                else if (comboBoxSelectOperator2.SelectedIndex < 10)
                {
                    TailSql = comboBoxSelectField2.SelectedValue + " " + OpTable[comboBoxSelectOperator2.SelectedIndex] + textBoxValue2.Text.Replace("'", "''") + "%' ";

                }
                else if (comboBoxSelectOperator2.SelectedIndex == 10)
                {
                    TailSql = comboBoxSelectField2.SelectedValue + " " + OpTable[comboBoxSelectOperator2.SelectedIndex] + textBoxValue2.Text.Replace("'", "''") + "' ";
                }

            }

            //if the operator is none then no fr the 2nd section, we need to generate no query.
            //becuse 2nd section is empty. 
            if (comboBoxSelectOperator2.SelectedIndex == 0)
            {
                TailSql = "";
            }
            // Joining needs both a chosen condition and a non-empty row 2. For example, "Age > 30
            // " followed by And and "Name LIKE 'ab%' " gives "Age > 30 And Name LIKE 'ab%' ". If
            // row 1 is empty, row 2 is dropped too.
            if ((comboBoxSelectCond.Text.Trim() != "") && (TailSql != ""))
            {
                if (Ssql.Trim() != "")
                {

                    //assumin first section is alway not emptyt , this will be final string  of the qury
                    Ssql = Ssql + comboBoxSelectCond.Text + " " + TailSql;
                }
            }
            // Any exception goes on to the caller, so a failure is never taken for an empty
            // filter.
            return Ssql;
        }

        #region Component_Designer_generated_code

        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Releases the designer's component container, when there is one, before the base
        /// control's cleanup.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }



        /// <summary>
        /// Creates and lays out the seven child controls. Both operator combos list their items in
        /// the order that OpTable's keys expect.
        /// </summary>
        private void InitializeComponent()
        {
            this.comboBoxSelectField1 = new System.Windows.Forms.ComboBox();
            this.comboBoxSelectOperator1 = new System.Windows.Forms.ComboBox();
            this.comboBoxSelectCond = new System.Windows.Forms.ComboBox();
            this.comboBoxSelectOperator2 = new System.Windows.Forms.ComboBox();
            this.comboBoxSelectField2 = new System.Windows.Forms.ComboBox();
            this.textBoxValue1 = new System.Windows.Forms.TextBox();
            this.textBoxValue2 = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // comboBoxSelectField1
            // 
            this.comboBoxSelectField1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.comboBoxSelectField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxSelectField1.FormattingEnabled = true;
            this.comboBoxSelectField1.Location = new System.Drawing.Point(10, 3);
            this.comboBoxSelectField1.Name = "comboBoxSelectField1";
            this.comboBoxSelectField1.Size = new System.Drawing.Size(202, 21);
            this.comboBoxSelectField1.TabIndex = 0;
            // 
            // comboBoxSelectOperator1
            // 
            this.comboBoxSelectOperator1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.comboBoxSelectOperator1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxSelectOperator1.FormattingEnabled = true;
            this.comboBoxSelectOperator1.Items.AddRange(new object[] {
            "-- None --",
            "equals",
            "not equal to",
            "less than",
            "greator than",
            "less or equal to",
            "greator than equal to",
            "contains",
            "does not contain",
            "starts with",
            "Ends with"});
            this.comboBoxSelectOperator1.Location = new System.Drawing.Point(242, 3);
            this.comboBoxSelectOperator1.Name = "comboBoxSelectOperator1";
            this.comboBoxSelectOperator1.Size = new System.Drawing.Size(199, 21);
            this.comboBoxSelectOperator1.TabIndex = 2;
            // 
            // comboBoxSelectCond
            // 
            this.comboBoxSelectCond.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.comboBoxSelectCond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxSelectCond.FormattingEnabled = true;
            this.comboBoxSelectCond.Items.AddRange(new object[] {
            "",
            "And",
            "OR"});
            this.comboBoxSelectCond.Location = new System.Drawing.Point(681, 3);
            this.comboBoxSelectCond.Name = "comboBoxSelectCond";
            this.comboBoxSelectCond.Size = new System.Drawing.Size(88, 21);
            this.comboBoxSelectCond.TabIndex = 6;
            // 
            // comboBoxSelectOperator2
            // 
            this.comboBoxSelectOperator2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.comboBoxSelectOperator2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxSelectOperator2.FormattingEnabled = true;
            this.comboBoxSelectOperator2.Items.AddRange(new object[] {
            "-- None --",
            "equals",
            "not equal to",
            "less than",
            "greator than",
            "less or equal to",
            "greator than equal to",
            "contains",
            "does not contain",
            "starts with",
            "Ends with"});
            this.comboBoxSelectOperator2.Location = new System.Drawing.Point(242, 33);
            this.comboBoxSelectOperator2.Name = "comboBoxSelectOperator2";
            this.comboBoxSelectOperator2.Size = new System.Drawing.Size(199, 21);
            this.comboBoxSelectOperator2.TabIndex = 9;
            // 
            // comboBoxSelectField2
            // 
            this.comboBoxSelectField2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.comboBoxSelectField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxSelectField2.FormattingEnabled = true;
            this.comboBoxSelectField2.Location = new System.Drawing.Point(10, 34);
            this.comboBoxSelectField2.Name = "comboBoxSelectField2";
            this.comboBoxSelectField2.Size = new System.Drawing.Size(202, 21);
            this.comboBoxSelectField2.TabIndex = 7;
            // 
            // textBoxValue1
            // 
            this.textBoxValue1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.textBoxValue1.Location = new System.Drawing.Point(486, 3);
            this.textBoxValue1.Name = "textBoxValue1";
            this.textBoxValue1.Size = new System.Drawing.Size(170, 20);
            this.textBoxValue1.TabIndex = 10;
            // 
            // textBoxValue2
            // 
            this.textBoxValue2.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.textBoxValue2.Location = new System.Drawing.Point(486, 34);
            this.textBoxValue2.Name = "textBoxValue2";
            this.textBoxValue2.Size = new System.Drawing.Size(170, 20);
            this.textBoxValue2.TabIndex = 11;
            // 
            // GenerateSelectionQuery
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.Controls.Add(this.textBoxValue2);
            this.Controls.Add(this.textBoxValue1);
            this.Controls.Add(this.comboBoxSelectOperator2);
            this.Controls.Add(this.comboBoxSelectField2);
            this.Controls.Add(this.comboBoxSelectCond);
            this.Controls.Add(this.comboBoxSelectOperator1);
            this.Controls.Add(this.comboBoxSelectField1);
            this.Name = "GenerateSelectionQuery";
            this.Size = new System.Drawing.Size(843, 68);
            this.Load += new System.EventHandler(this.GenerateSelectionQuery_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Field combos display ShowName and return ActualField as SelectedValue, which
        /// GenerateQuery writes into the condition.
        /// </summary>
        private System.Windows.Forms.ComboBox comboBoxSelectField1;
        private System.Windows.Forms.ComboBox comboBoxSelectOperator1;
        private System.Windows.Forms.ComboBox comboBoxSelectCond;
        private System.Windows.Forms.ComboBox comboBoxSelectOperator2;
        private System.Windows.Forms.ComboBox comboBoxSelectField2;
        private System.Windows.Forms.TextBox textBoxValue1;
        private System.Windows.Forms.TextBox textBoxValue2;
        #endregion
    }
}
