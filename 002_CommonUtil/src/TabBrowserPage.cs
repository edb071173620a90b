/*
 * Puts a WebBrowser that fills the tab page inside it and keeps the tab in step with that browser.
 * The tab caption follows the document title, cut to ten characters, and each completed navigation
 * raises PageURLChange. Navigating, Navigated and DocumentCompleted are also forwarded to the
 * frmCostom four parent levels up, which matches a page held by a MainTabCtrl that is itself three
 * levels below the form. IdNo is a free string set by MainTabCtrl.AddNewTabPage and is only stored
 * here.
 */
using System;
using System.Windows.Forms;

namespace CommonUtil
{
    public class TabBrowserPage : TabPage
    {
        private WebBrowser prWebBrowser = null;
        /// <summary>
        /// ブラウザコントロールプロパティ
        /// </summary>
        public WebBrowser WebBrowser
        {
            get { return prWebBrowser; }
        }

        private string idNo;
        public string IdNo
        {
            get { return idNo; }
            set { idNo = value; }
        }

        public string TabPageURL
        {
            get
            {
                try
                {
                    // Before the first navigation Url is null, so ToString throws and an empty
                    // string is returned instead.
                    return prWebBrowser.Url.ToString();
                }
                catch (Exception ex)
                {
                    Console.WriteLine("例外エラー：" + ex.Message);
                    return "";
                }
            }
        }

        /// <summary>
        /// タブページロードイベント
        /// </summary>
        public event PageURLChangeEvent PageURLChange;

        /// <summary>
        /// TAB内のブラウザ設定
        /// </summary>
        public TabBrowserPage()
        {
            try
            {
                // Caption shown until the first document title arrives.
                this.Text = "読み込み中";
                prWebBrowser = new WebBrowser();
                prWebBrowser.Dock = DockStyle.Fill;
                this.Controls.Add(prWebBrowser);

                // Navigating goes straight to the form; Navigated and DocumentCompleted do this
                // page's own work first and then call the form.
                prWebBrowser.Navigating += new WebBrowserNavigatingEventHandler(WebBrowther_Navigating);
                prWebBrowser.Navigated += new WebBrowserNavigatedEventHandler(WebBrowther_Navigated);
                prWebBrowser.DocumentCompleted +=
                    new WebBrowserDocumentCompletedEventHandler(WebBrowther_DocumentCompleted);
                prWebBrowser.DocumentTitleChanged += new EventHandler(this.WebBrowther_DocumentTitleChanged);
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        #region 独自メソッド

        /// <summary>
        /// Tabタイトルを変更
        /// </summary>
        /// <returns>正常終了：true </returns>
        private Boolean SetTabTitle()
        {
            Boolean flag = true;
            try
            {
                // Document is null until a page has loaded; then the exception is caught and false
                // is returned. A 25-character title keeps only its first 10 characters.
                string title = prWebBrowser.Document.Title;
                //最大１０文字
                if (title.Length > 10)
                {
                    title = title.Substring(0, 10);
                }
                this.Text = title;
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
                flag = false;
            }
            return flag;
        }

        #endregion

        #region ブラウザイベント
        /// <summary>
        /// ナビゲート時は、IDを再表示。CustamIDxtに対応する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void WebBrowther_Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
            //親フォームのメソッドを呼び出す
            frmCostom frm = (frmCostom)Parent.Parent.Parent.Parent;
            // The event args reach the form unchanged, so an override can set Cancel to stop the
            // navigation.
            frm.brwMain_Navigating(sender, e);
        }

        /// <summary>
        /// ナビゲート時は、IDを再表示。CustamIDxtに対応する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void WebBrowther_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            try
            {
                // Raised before the form's handler, so MainTabCtrl hears of the new URL first.
                PageURLChange(this, new EventArgs());
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
            //親フォームのメソッドを呼び出す
            frmCostom frm = (frmCostom)Parent.Parent.Parent.Parent;
            frm.brwMain_Navigated(sender, e);
        }

        /// <summary>
        /// ドキュメントタイトルが更新されたとき(検索ボタン押下時など)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void WebBrowther_DocumentTitleChanged(object sender, EventArgs e)
        {
            try
            {
                // A title can change without a new document (for example after a search), so the
                // caption is refreshed here as well as on DocumentCompleted.
                SetTabTitle();
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        /// <summary>
        /// ドキュメント(Javascript)の処理が完了した時に発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void WebBrowther_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            try
            {
                // The caption is reset from the browser's current document title each time this
                // event fires.
                SetTabTitle();
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }

            //親フォームのメソッドを呼び出す
            frmCostom frm = (frmCostom)Parent.Parent.Parent.Parent;
            frm.brwMain_DocumentCompleted(sender, e);
        }
        #endregion
    }
}
