/*
 * Hosts browser tabs in a TabControl where each page is a TabBrowserPage, and re-raises page
 * navigation and tab clicks as this control's ActivePageURLChange event. The constructor opens one
 * tab and attaches a context menu that closes the selected tab; a middle click closes it too. Tab
 * selection is passed on to the frmCostom three parent levels up, so the control has to be placed
 * at that depth. Public methods and most handlers catch exceptions, write them to the console, and
 * report failure by returning false or null.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CommonUtil
{
    /// <summary>
    /// TABページコントロール
    /// </summary>
    public class MainTabCtrl : TabControl
    {
        /// <summary>
        /// タブコントロールをクリック状態変化した時に発生
        /// </summary>
        public event ActivePageURLChangeEvent ActivePageURLChange;

        /// <summary>
        /// Returns the selected page as a TabBrowserPage; when nothing is selected (SelectedIndex
        /// of -1) or the page is another TabPage type, the lookup throws and null is returned.
        /// </summary>
        public TabBrowserPage ActiveTabPage
        {
            get
            {
                try
                {
                    return (TabBrowserPage)TabPages[SelectedIndex];
                }
                catch (Exception ex)
                {
                    Console.WriteLine("例外エラー：" + ex.Message);
                    return null;
                }
            }
        }

        /// <summary>
        /// TABページコントロールコンストラクタ
        /// </summary>
        public MainTabCtrl()
        {
            try
            {
                // The first tab is created with an empty IdNo before the menu and handlers are
                // attached.
                this.AddNewTabPage("");

                ContextMenuStrip contMenu = new ContextMenuStrip();
                ToolStripItem menuTabDelete = contMenu.Items.Add("タブを閉じる");
                menuTabDelete.Click += new EventHandler(MenuTabDelete_Click);
                this.ContextMenuStrip = contMenu;
                this.MouseClick += new MouseEventHandler(Tab_Click);
                this.Selected += new TabControlEventHandler(Tab_Selected);
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        /// <summary>
        /// 新規タブページ追加
        /// </summary>
        /// <returns></returns>
        public Boolean AddNewTabPage(string idNo)
        {
            Boolean flag = true;
            try
            {
                TabBrowserPage newTabPage = new TabBrowserPage();
                newTabPage.IdNo = idNo;
                this.TabPages.Add(newTabPage);
                // The new tab is selected at once, and its PageURLChange is routed to
                // TabPage_PageURLChange so that its navigations raise ActivePageURLChange.
                this.SelectedTab = newTabPage;
                newTabPage.PageURLChange += new PageURLChangeEvent(TabPage_PageURLChange);
                
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
                flag = false;
            }
            return flag;
        }

        /// <summary>
        /// タブページ削除
        /// </summary>
        /// <returns></returns>
        public Boolean DeleteTabPage()
        {
            Boolean flag = true;
            try
            {
                // The index is read before removal because the page has none afterwards; e.g. with
                // tabs A, B, C and B (index 1) selected, removing B selects A at index 0. When the
                // first tab is removed, TabControl picks the next selection itself.
                int TabIndex = this.TabPages.IndexOf(this.SelectedTab);
                this.TabPages.Remove(SelectedTab);
                if (TabIndex > 0)
                {
                    this.SelectedTab = this.TabPages[TabIndex - 1];
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
                flag = false;
            }
            return flag;
        }

        #region イベント処理

        /// <summary>
        /// [タブを更新]メニュー押下
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void MenuTabUpdate_Click(object sender, EventArgs e)
        {
           
        }

        /// <summary>
        /// [タブを閉じる]メニュー押下
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void MenuTabDelete_Click(object sender, EventArgs e)
        {
            try
            {
                this.DeleteTabPage();
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        /// <summary>
        /// タブクリックイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Tab_Click(object sender, MouseEventArgs e)
        {
            try
            {
                // A middle click closes the currently selected tab through the same path as the
                // menu item.
                if (e.Button == MouseButtons.Middle)
                {
                    this.DeleteTabPage();

                }
                // Every click, including one that just closed a tab, tells listeners that the
                // active page may have changed.
                ActivePageURLChange(this, new EventArgs());
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        /// <summary>
        /// タブコントロールをクリック状態変化した時に発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Tab_Selected(object sender, TabControlEventArgs e)
        {
           
            // The third ancestor must be a frmCostom; the selection is handed to its virtual
            // Tab_Selected, which a derived form overrides.
            frmCostom frm = (frmCostom)Parent.Parent.Parent;
            frm.Tab_Selected(sender, e);
        }

        /// <summary>
        /// タブページURLロード完了時に発生
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void TabPage_PageURLChange(object sender, EventArgs e)
        {
            try
            {
                // Re-raises one page's navigation as an event of the whole control, with this
                // control as sender instead of the page.
                ActivePageURLChange(this, new EventArgs());
            }
            catch (Exception ex)
            {
                Console.WriteLine("例外エラー：" + ex.Message);
            }
        }

        #endregion
    }

}
