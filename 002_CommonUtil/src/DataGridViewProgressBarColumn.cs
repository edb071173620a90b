/*
 * Provides a DataGridView column whose cells are DataGridViewProgressBarCell objects, and keeps
 * its Maximum and Mimimum values the same in the column's template cell and in the cells already
 * in the grid. Each setter first writes the template, which rows created later copy, and then
 * walks the existing rows to update their cells.
 */
using System;
using System.Windows.Forms;

namespace CommonUtil
{
    public class DataGridViewProgressBarColumn : DataGridViewTextBoxColumn
    {
        public DataGridViewProgressBarColumn()
        {
            this.CellTemplate = new DataGridViewProgressBarCell();
        }

        public override DataGridViewCell CellTemplate
        {
            get
            {
                return base.CellTemplate;
            }
            set
            {
                // Only DataGridViewProgressBarCell templates are accepted, because Maximum and
                // Mimimum cast the template to that type; any other cell throws
                // InvalidCastException before the base template is replaced.
                if (value is DataGridViewProgressBarCell == false)
                {
                    throw new InvalidCastException(
                    "DataGridViewProgressBarCellオブジェクトを指定してください。");
                }
                base.CellTemplate = value;
            }
        }

        public int Maximum
        {
            get
            {
                return ((DataGridViewProgressBarCell)this.CellTemplate).Maximum;
            }
            set
            {
                // Assigning the current value returns here and skips the row loop.
                if (this.Maximum == value)
                {
                    return;
                }

                ((DataGridViewProgressBarCell)this.CellTemplate).Maximum = value;
                // A column not yet added to a grid only updates its template.
                if (this.DataGridView == null)
                {
                    return;
                }

                int RowCount = this.DataGridView.RowCount;
                for (int i = 0; i < RowCount; i++)
                {
                    // SharedRow reads each row without unsharing it, and Index picks this column's
                    // cell out of that row.
                    DataGridViewRow Row = this.DataGridView.Rows.SharedRow(i);
                    ((DataGridViewProgressBarCell)Row.Cells[this.Index]).Maximum = value;
                }
            }
        }

        public int Mimimum
        {
            get
            {
                return ((DataGridViewProgressBarCell)this.CellTemplate).Mimimum;
            }
            set
            {

                if (this.Mimimum == value)
                {
                    return;
                }

                ((DataGridViewProgressBarCell)this.CellTemplate).Mimimum = value;
                if (this.DataGridView == null)
                {
                    return;
                }

                int RowCount = this.DataGridView.RowCount;
                for (int i = 0; i < RowCount; i++)
                {
                    DataGridViewRow Row = this.DataGridView.Rows.SharedRow(i);
                    ((DataGridViewProgressBarCell)Row.Cells[this.Index]).Mimimum = value;
                }
            }
        }
    }
}
