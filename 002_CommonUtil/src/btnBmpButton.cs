/*
 * Button drawn only from its BackgroundImage, with a short image swap to show a press.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace CommonUtil
{
    /// <summary>
    /// イメージファイル(pmg,jpg)を貼り付けたボタンコントロール
    /// </summary>
    public class btnBmpButton : Button
    {
        /// <overloads>
        /// <summary>
        /// ボタンコントロールの描画
        /// </summary>
        /// </overloads>
        /// <summary>
        /// イメージファイルを貼り付けたボタンコントロール
        /// </summary>
        /// <param name="pe"></param>
        protected override void OnPaint(PaintEventArgs pe)
        {
            Rectangle rect = ClientRectangle;

            if (BackgroundImage != null)
            {
                // The image is stretched over the whole client area; base.OnPaint is not called,
                // so the button's Text is not drawn here.
                pe.Graphics.DrawImage(this.BackgroundImage, rect);
            }
            else
            {
                ControlPaint.DrawButton(pe.Graphics, rect, ButtonState.Normal);
            }
        }
        /// <summary>
        /// ボタンクリックイベント
        /// </summary>
        /// <param name="Bmp1">クリックしていない時のイメージ</param>
        /// <param name="Bmp2">クリックした時のイメージ</param>
        public void ActionClick(System.Drawing.Bitmap Bmp1, System.Drawing.Bitmap Bmp2)
        {
            //クリック画像
            this.BackgroundImage = Bmp2;
            // DoEvents lets the pressed image paint before the 200 ms Sleep holds the UI thread,
            // after which Bmp1 is shown again.
            Application.DoEvents();

            System.Threading.Thread.Sleep(200);
            this.BackgroundImage = Bmp1;
        }
    }
}
