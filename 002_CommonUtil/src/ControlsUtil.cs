/*
 * Collects every descendant of a control depth-first, by recursing into each Controls collection.
 * Each control is followed at once by its own children, and the top control itself is left out.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace CommonUtil
{
    /// <summary>
    /// コントロール操作の共通処理
    /// </summary>
    public static class ControlsUtil
    {
        /// <summary>
        /// 指定したコントロール内の全てのコントロール(入れ子も含む)を取得
        /// </summary>
        /// <param name="top">親コントロール</param>
        /// <returns></returns>
        public static Control[] GetAllControls(Control top)
        {
            List<Control> list = new List<Control>();
            foreach (Control c in top.Controls)
            {
                list.Add(c);
                list.AddRange(GetAllControls(c));
            }
            return list.ToArray();
        }
    }
}
