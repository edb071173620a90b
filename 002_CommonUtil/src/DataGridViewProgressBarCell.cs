/*
 * Paints a numeric cell value as a lime-green bar scaled between Mimimum and Maximum, with the
 * formatted text centred over it. The range is kept per cell and copied in Clone, so rows the grid
 * builds from the column's template cell keep the same range.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace CommonUtil
{
    /// <summary>
    /// 値を Mimimum から Maximum までのプログレスバーで表示するセル
    /// </summary>
    public class DataGridViewProgressBarCell : DataGridViewTextBoxCell
    {
        private int maximum = 100;
        private int mimimum = 0;

        public int Maximum
        {
            get { return maximum; }
            set { maximum = value; }
        }

        public int Mimimum
        {
            get { return mimimum; }
            set { mimimum = value; }
        }

        /// <summary>
        /// 新しい行はテンプレートから複製されるので、最大値と最小値も引き継ぐ
        /// </summary>
        public override object Clone()
        {
            // base.Clone creates a new cell of the same type but copies only the base cell's
            // state. Without the two lines below, every new row would fall back to 0 to 100.
            DataGridViewProgressBarCell cell = (DataGridViewProgressBarCell)base.Clone();
            cell.Maximum = this.Maximum;
            cell.Mimimum = this.Mimimum;
            return cell;
        }

        /// <summary>
        /// 背景の上に (値 - Mimimum) / (Maximum - Mimimum) の長さのバーを描き、値の文字列を重ねる
        /// </summary>
        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds,
            int rowIndex, DataGridViewElementStates cellState, object value, object formattedValue,
            string errorText, DataGridViewCellStyle cellStyle,
            DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            // Everything except the content foreground is painted, so the base class does not draw
            // its text under the bar; the text is drawn last below.
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue,
                errorText, cellStyle, advancedBorderStyle, paintParts & ~DataGridViewPaintParts.ContentForeground);

            double rate = 0;
            // A null or DBNull value, or an empty or reversed range (Maximum <= Mimimum), leaves
            // rate at 0 and draws no bar, which also avoids dividing by zero.
            if (value != null && value != DBNull.Value && this.Maximum > this.Mimimum)
            {
                rate = (Convert.ToDouble(value) - this.Mimimum) / (this.Maximum - this.Mimimum);
                // Clamping keeps out-of-range values inside the cell: for a range of 100 to 200, a
                // value of 50 gives -0.5, which becomes 0, and 175 gives 0.75.
                rate = Math.Max(0, Math.Min(1, rate));
            }
            // The bar is inset 2 pixels on each side, and the cast truncates: a 204-pixel cell at
            // rate 0.75 gives 200 * 0.75 = 150 pixels.
            Rectangle bar = new Rectangle(cellBounds.X + 2, cellBounds.Y + 2,
                (int)((cellBounds.Width - 4) * rate), cellBounds.Height - 4);
            graphics.FillRectangle(Brushes.LimeGreen, bar);

            if (formattedValue != null)
            {
                TextRenderer.DrawText(graphics, formattedValue.ToString(), cellStyle.Font, cellBounds,
                    cellStyle.ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }
    }
}
