/*
 * Base form for browser windows. Its empty virtual methods are the targets that TabBrowserPage and
 * MainTabCtrl call on their ancestor form, so a derived form overrides only the events it needs.
 * It also makes Enter move focus to the next control, except on check boxes and multiline text
 * boxes.
 */
using System.Windows.Forms;

namespace CommonUtil
{
    /// <summary>
    /// ブラウザフォーム用のconstamメソッド
    /// </summary>
    public class frmCostom:Form
    {
        /// <summary>
        /// ドキュメントのロードが終了したときに発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void brwMain_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
        }
        /// <summary>
        /// 現在のドキュメント内で、ハイパーリンクやフレームなどのナビゲートが始まる、
        /// または新しいウィンドウが開かれるときに発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void brwMain_Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
        }
        /// <summary>
        /// 要求された URL へのナビゲーションが完了したときに発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void brwMain_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {

        }
        /// <summary>
        /// Tabをクリックした際に発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void Tab_Selected(object sender, TabControlEventArgs e)
        {

        }
        /// <summary>
        ///エンターキーで次のコントロールへフォーカスする
        /// </summary>
        /// <param name="keyData"></param>
        /// <returns></returns>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (keyData == Keys.Enter)
            {
                // ActiveControl can be a SplitContainer; then the focused control is looked for
                // among those returned by ControlsUtil.GetAllControls, and if none is focused the
                // container stays the starting point.
                Control c = ActiveControl;
                //==SplitContainerがActiveControlの場合==
                if (c is SplitContainer)
                {
                    //SplitContainer内のコントロールをフォーカスの有無を確認
                    Control[] CtrlCol = ControlsUtil.GetAllControls(c);
                    foreach (Control ctrl in CtrlCol)
                    {
                        if (ctrl.Focused == true)
                        {
                            c = ctrl;
                            break;
                        }
                    }
                }
                if (c is CheckBox)
                {
                    CheckBox ch_box = (CheckBox)c;
                    // On a check box Enter toggles the box and then goes to default processing
                    // instead of moving focus.
                    if (ch_box.Checked == true)
                        ch_box.Checked = false;
                    else
                        ch_box.Checked = true;
                    return base.ProcessDialogKey(keyData);

                }
                else if (c is TextBox)
                {
                    TextBox txt_box = (TextBox)c;
                    if (txt_box.Multiline)
                    {
                        // In a multiline text box Enter is left to default processing and does not
                        // move focus.
                        return base.ProcessDialogKey(keyData);
                    }
                    else
                    {
                        // SelectNextControl moves forward over tab stops only, enters nested
                        // containers, and wraps from the last control back to the first.
                        this.SelectNextControl(c, true, true, true, true);
                    }

                }
                else
                {
                    this.SelectNextControl(c, true, true, true, true);
                }
                // Returning true marks Enter as handled, so the form's default Enter handling,
                // such as an AcceptButton, does not run.
                return true;
            }
            else
            {
                // Every other key keeps its standard dialog-key behavior.
                return base.ProcessDialogKey(keyData);
            }
        }

    }
}
