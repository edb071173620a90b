/*
 * xUnit tests for the controls. HostForm builds the same nesting as the example and records each
 * host callback in Calls. The tests fire protected On... methods through reflection, send Enter
 * through ProcessDialogKey, and check drawing by reading pixels from DrawToBitmap. The assembly
 * attribute makes all test classes, including the database tests, run one after another.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using CommonUtil;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CommonUtil.Tests
{
    /// <summary>The host as the example joins it: form > SplitContainer > panel > MainTabCtrl > TabBrowserPage.</summary>
    public class HostForm : frmCostom
    {
        /// <summary>
        /// Each overridden handler appends a line such as "Selected 2" or "Navigating &lt;url&gt;",
        /// so tests can check both which callbacks arrived and their order.
        /// </summary>
        public readonly List<string> Calls = new List<string>();
        public readonly SplitContainer Split = new SplitContainer();
        public readonly MainTabCtrl Tabs = new MainTabCtrl();
        public readonly TextBox First = new TextBox(), Second = new TextBox(), Multi = new TextBox { Multiline = true };
        public readonly CheckBox Check = new CheckBox();

        public HostForm()
        {
            Split.Dock = DockStyle.Fill;
            Split.Panel1.Controls.Add(Tabs);
            // First and Second sit next to each other, so Enter in First can be checked to move
            // focus to Second; Check and Multi cover the cases where Enter must not move on.
            Split.Panel2.Controls.AddRange(new Control[] { First, Second, Check, Multi });
            Controls.Add(Split);
        }

        public override void Tab_Selected(object sender, TabControlEventArgs e) => Calls.Add("Selected " + e.TabPageIndex);
        public override void brwMain_Navigating(object sender, WebBrowserNavigatingEventArgs e) => Calls.Add("Navigating " + e.Url);
        public override void brwMain_Navigated(object sender, WebBrowserNavigatedEventArgs e) => Calls.Add("Navigated " + e.Url);
        public override void brwMain_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e) => Calls.Add("Completed " + e.Url);

        /// <summary>
        /// Focus needs a shown form. ProcessDialogKey then runs the form's Enter handling without
        /// real keyboard input, and the tests check its effect right after.
        /// </summary>
        public void Press(Control focused)
        {
            focused.Focus();
            ProcessDialogKey(Keys.Enter);
        }
    }

    public class ControlsTests
    {
        /// <summary>
        /// Calls a non-public instance method by name on the target's runtime type, including
        /// protected ones it inherits, such as Control.OnMouseClick, so an event fires without real
        /// input.
        /// </summary>
        private static void Raise(object target, string method, EventArgs e) =>
            target.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(target, new object[] { e });

        [Fact]
        public void BmpButtonStretchesItsImageAndFlashesThePressedOne()
        {
            // The normal image has a red left half and a blue right half; the pressed image only
            // needs to be told apart by reference.
            Bitmap normal = new Bitmap(20, 10), pressed = new Bitmap(1, 1);
            using (Graphics g = Graphics.FromImage(normal))
            {
                g.Clear(Color.Red);
                g.FillRectangle(Brushes.Blue, 10, 0, 10, 10);
            }
            btnBmpButton button = new btnBmpButton { Size = new Size(40, 20), BackgroundImage = normal };
            Bitmap shot = new Bitmap(40, 20);
            button.DrawToBitmap(shot, new Rectangle(0, 0, 40, 20));
            // (3,17) lies below and (36,2) to the right of a 20x10 image drawn once at the top
            // left, so these colours show that the image covers the whole 40x20 face.
            Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(3, 17).ToArgb());
            Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(36, 2).ToArgb());

            List<Image> shown = new List<Image>();
            // The handler records every image that is shown. The expected list has exactly two
            // entries, so ActionClick must set BackgroundImage twice: pressed first, then normal.
            button.BackgroundImageChanged += (s, e) => shown.Add(button.BackgroundImage);
            button.ActionClick(normal, pressed);
            Assert.Equal(new Image[] { pressed, normal }, shown);
        }

        [Fact]
        public void ProgressColumnPassesItsRangeToEveryRowAndDrawsBarsToScale()
        {
            // With no row headers and no new-row line, the column starts at the grid's left edge
            // and exactly three rows are iterated.
            DataGridView grid = new DataGridView { Size = new Size(300, 120), RowHeadersVisible = false, AllowUserToAddRows = false };
            // 204 pixels minus the 2-pixel inset on each side leaves 200 pixels of bar, so each
            // bar's length in pixels is twice its percentage.
            DataGridViewProgressBarColumn column = new DataGridViewProgressBarColumn { Width = 204 };
            grid.Columns.Add(column);
            grid.Rows.Add((object)50);
            grid.Rows.Add((object)150);
            // The range is changed after two rows exist and before the third is added. The loop
            // then checks that both the existing cells and the one cloned afterwards carry 100 to
            // 200.
            column.Maximum = 200;
            column.Mimimum = 100;
            grid.Rows.Add((object)175);
            foreach (DataGridViewRow row in grid.Rows)
            {
                DataGridViewProgressBarCell cell = (DataGridViewProgressBarCell)row.Cells[0];
                Assert.Equal(new[] { 100, 200 }, new[] { cell.Mimimum, cell.Maximum });
            }

            Bitmap shot = new Bitmap(300, 120);
            grid.DrawToBitmap(shot, new Rectangle(0, 0, 300, 120));
            int[] bars = new int[3];
            for (int i = 0; i < 3; i++)
            {
                Rectangle bounds = grid.GetCellDisplayRectangle(0, i, false);
                for (int x = bounds.Left; x < bounds.Right; x++)
                {
                    // Scans the row 2 pixels below the cell's top, the first row the bar fills,
                    // and counts the lime-green pixels.
                    if (shot.GetPixel(x, bounds.Top + 2).ToArgb() == Color.LimeGreen.ToArgb()) bars[i]++;
                }
            }
            // The bar spans the cell less 2 pixels a side: (value - 100) / 100 of 200 pixels; below Mimimum nothing.
            Assert.Equal(new[] { 0, 100, 150 }, bars);
        }

        [Fact]
        public void TabsAreAddedAndClosedAndReachTheHost()
        {
            using (HostForm host = new HostForm())
            {
                // Showing the form creates the controls' handles; focus and the tab and browser
                // events depend on them.
                host.Show();
                MainTabCtrl tabs = host.Tabs;
                int urlChanges = 0;
                tabs.ActivePageURLChange += (s, e) => urlChanges++;
                // A new MainTabCtrl starts with one page.
                Assert.Equal(1, tabs.TabCount);

                tabs.AddNewTabPage("2");
                tabs.AddNewTabPage("3");
                Assert.Equal(3, tabs.TabCount);
                // A new page is appended last and becomes the active page, and the host's
                // Tab_Selected receives its index.
                Assert.Same(tabs.TabPages[2], tabs.ActiveTabPage);
                Assert.Equal("3", tabs.ActiveTabPage.IdNo);
                Assert.Contains("Selected 2", host.Calls);

                // The first context-menu item closes the active page, and the page before it, "2",
                // becomes active.
                tabs.ContextMenuStrip.Items[0].PerformClick();
                Assert.Equal(2, tabs.TabCount);
                Assert.Equal("2", tabs.ActiveTabPage.IdNo);

                // A middle-button click at (5,5) of the tab control is delivered through
                // OnMouseClick, and the page count drops by one.
                Raise(tabs, "OnMouseClick", new MouseEventArgs(MouseButtons.Middle, 1, 5, 5, 0));
                Assert.Equal(1, tabs.TabCount);
                Assert.Equal("", tabs.ActiveTabPage.IdNo);
                // Over two additions and two closes, ActivePageURLChange fires exactly once.
                Assert.Equal(1, urlChanges);
            }
        }

        [Fact]
        public void BrowserPageEventsReachTheHostAndTheTabControl()
        {
            using (HostForm host = new HostForm())
            {
                host.Show();
                int urlChanges = 0;
                host.Tabs.ActivePageURLChange += (s, e) => urlChanges++;
                WebBrowser browser = host.Tabs.ActiveTabPage.WebBrowser;
                Uri page = new Uri("http://localhost/page");
                // Firing the browser's own protected handlers stands in for a real navigation; the
                // page passes each one on to the host override.
                Raise(browser, "OnNavigating", new WebBrowserNavigatingEventArgs(page, ""));
                Raise(browser, "OnNavigated", new WebBrowserNavigatedEventArgs(page));
                Raise(browser, "OnDocumentCompleted", new WebBrowserDocumentCompletedEventArgs(page));
                // The list must match exactly, so showing the form added no other host call, not
                // even Tab_Selected.
                Assert.Equal(new[] { "Navigating " + page, "Navigated " + page, "Completed " + page }, host.Calls);
                Assert.Equal(1, urlChanges);
            }
        }

        [Fact]
        public void EnterMovesOnInsideASplitContainerTogglesACheckBoxAndStaysInMultiline()
        {
            using (HostForm host = new HostForm())
            {
                host.Show();
                host.Press(host.First);
                // The form's ActiveControl is its direct child that holds the focus, here the
                // SplitContainer; Enter moved the focus inside it from First to Second.
                Assert.Same(host.Split, host.ActiveControl);
                Assert.True(host.Second.Focused);

                host.Press(host.Check);
                // Enter on a check box toggles it and keeps the focus there instead of moving on.
                Assert.True(host.Check.Checked);
                Assert.True(host.Check.Focused);

                host.Press(host.Multi);
                // In a multiline text box Enter leaves the focus in place.
                Assert.True(host.Multi.Focused);
            }
        }
    }
}
