/*
 * Builds a demo window whose lower panel holds a button, a bitmap button, two text boxes, a check
 * box and a grid, and whose upper panel holds a MainTabCtrl. The grid's rows come from LoadDisks.
 * LoadDisks uses DBManager to create the Disk table, fill it once inside a transaction, show a
 * rolled-back delete and read the rows back. The host overrides of frmCostom's tab and browser
 * handlers only write each event to the console. Main runs the form on an STA thread.
 */
extern alias sysdata;
using System;
using System.Collections;
using sysdata::System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using CommonUtil;

namespace CommonUtilExample
{
    /// <summary>
    /// CommonUtil の各部品を使う見本のフォーム(ホスト frmCostom)
    /// </summary>
    public class frmExample : frmCostom
    {
        /// <summary>
        /// The column list Name, Used matches the SourceColumn of the insert parameters and the
        /// row["Name"] and row["Used"] reads below.
        /// </summary>
        private const string SelectDisks = "SELECT Name, Used FROM Disk";

        public frmExample()
        {
            this.Text = "CommonUtil Example";
            this.ClientSize = new Size(640, 480);

            // フォーム > SplitContainer > SplitterPanel > MainTabCtrl > TabBrowserPage
            SplitContainer split = new SplitContainer();
            split.Dock = DockStyle.Fill;
            split.Orientation = Orientation.Horizontal;
            MainTabCtrl tabs = new MainTabCtrl();
            tabs.Dock = DockStyle.Fill;
            tabs.ActivePageURLChange += delegate { Console.WriteLine("ActivePageURLChange: " + tabs.SelectedIndex); };
            split.Panel1.Controls.Add(tabs);

            Button btnAddTab = new Button();
            btnAddTab.Text = "タブを追加";
            btnAddTab.SetBounds(10, 10, 100, 30);
            // The tests show that AddNewTabPage appends a page with the given IdNo and makes it
            // active, so each click adds a page with an empty IdNo.
            btnAddTab.Click += delegate { tabs.AddNewTabPage(""); };

            Bitmap normal = MakeImage(Color.SteelBlue);
            Bitmap pressed = MakeImage(Color.Orange);
            btnBmpButton bmpButton = new btnBmpButton();
            bmpButton.BackgroundImage = normal;
            bmpButton.SetBounds(120, 10, 100, 30);
            // The tests show that ActionClick sets BackgroundImage to the pressed image and then
            // back to the normal one, in that order.
            bmpButton.Click += delegate { bmpButton.ActionClick(normal, pressed); };

            TextBox txtSingle = new TextBox();
            txtSingle.SetBounds(230, 15, 120, 20);
            TextBox txtMulti = new TextBox();
            txtMulti.Multiline = true;
            txtMulti.SetBounds(360, 10, 150, 50);
            CheckBox chk = new CheckBox();
            chk.Text = "チェック";
            chk.SetBounds(520, 10, 100, 30);

            DataGridView grid = new DataGridView();
            grid.SetBounds(10, 70, 600, 180);
            grid.AllowUserToAddRows = false;
            grid.Columns.Add("colName", "ドライブ");
            DataGridViewProgressBarColumn colUsed = new DataGridViewProgressBarColumn();
            colUsed.HeaderText = "使用量(GB)";
            colUsed.Width = 300;
            grid.Columns.Add(colUsed);
            // This runs while the form is constructed, so the database is opened and seeded before
            // the form is shown; the values are added in column order, drive name then used
            // amount.
            foreach (DataRow row in LoadDisks().Tables[0].Rows)
            {
                grid.Rows.Add(row["Name"], row["Used"]);
            }
            // The range is set after the rows exist, and the column passes it on to them (see the
            // tests). For example, D: at 300 of 500 in a 300-pixel cell gives (300 - 4) * 0.6 =
            // 177 pixels of bar.
            colUsed.Maximum = 500;

            split.Panel2.Controls.AddRange(new Control[] { btnAddTab, bmpButton, txtSingle, txtMulti, chk, grid });
            this.Controls.Add(split);
            // The upper tab panel gets 180 of the 480 client pixels, and the lower panel takes the
            // rest.
            split.SplitterDistance = 180;
        }

        /// <summary>
        /// The size matches the 100x30 bounds of the bitmap button. The Graphics is disposed, but
        /// the bitmap is returned undisposed because the button goes on drawing it.
        /// </summary>
        private static Bitmap MakeImage(Color color)
        {
            Bitmap bmp = new Bitmap(100, 30);
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(color);
            }
            return bmp;
        }

        /// <summary>
        /// DBManager でテーブルを用意し、見本の行を登録して読み込む
        /// </summary>
        private static DataSet LoadDisks()
        {
            DBManager db = new DBManager();
            db.Open();
            DBManager.DoExecute("CREATE TABLE IF NOT EXISTS Disk (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT, Used INTEGER)");
            // DoExecuteScalar returns a string, hence the compare with "0". Seeding happens only
            // on an empty table, so later runs do not add the rows again.
            if (db.DoExecuteScalar("SELECT COUNT(*) FROM Disk") == "0")
            {
                OleDbParameter name = new OleDbParameter();
                name.SourceColumn = "Name";
                OleDbParameter used = new OleDbParameter();
                used.SourceColumn = "Used";
                // Index 0 is the SQL and index 1 the parameter array in '?' order. The parameters
                // carry only SourceColumn, so the adapter fills them from each added row's Name
                // and Used.
                ArrayList insert = new ArrayList { "INSERT INTO Disk (Name, Used) VALUES (?, ?)", new OleDbParameter[] { name, used } };
                db.BeginTransact();
                // The first argument names the DataSet's table "Disk", which the Rows.Add and
                // Update calls below rely on.
                DataSet ds = db.GetDataSet("Disk", SelectDisks, insert, null, null);
                ds.Tables["Disk"].Rows.Add("C:", 120);
                ds.Tables["Disk"].Rows.Add("D:", 300);
                // Update runs the INSERT once for each of the two added rows. It runs inside the
                // open transaction, so the rows are stored only when it is committed.
                db.GetDataAdapter(SelectDisks, insert, null, null).Update(ds, "Disk");
                // DoExecute returns the new row's ID as a string; on a new table the adapter's
                // rows take IDs 1 and 2, so this prints 3.
                Console.WriteLine("ID of E: " + DBManager.DoExecute("INSERT INTO Disk (Name, Used) VALUES ('E:', 450)"));
                db.CommitTransact();
                db.Close();
                db.Open();
            }

            // The DELETE is undone by the rollback, so all seeded rows are still there for the
            // reads below.
            db.BeginTransact();
            DBManager.DoExecute("DELETE FROM Disk");
            db.RollBackTransact();
            db.Close();
            db.Open();

            OleDbDataReader reader = db.GetDataReader(SelectDisks);
            while (reader.Read())
            {
                Console.WriteLine("Disk " + reader["Name"] + " " + reader["Used"]);
            }
            reader.Close();
            // Without a table name the rows land in a table named "work" (see the tests); the
            // caller uses Tables[0], so the name does not matter here.
            DataSet disks = db.GetDataSet(SelectDisks);
            db.Close();
            Console.WriteLine("isClose: " + db.isClose());
            return disks;
        }

        /// <summary>
        /// The tests show that adding a tab calls this with the new page's index.
        /// </summary>
        public override void Tab_Selected(object sender, TabControlEventArgs e)
        {
            Console.WriteLine("Tab_Selected: " + e.TabPageIndex);
        }

        /// <summary>
        /// The active page's WebBrowser events come here and to the next two overrides in the order
        /// Navigating, Navigated, DocumentCompleted.
        /// </summary>
        public override void brwMain_Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
            Console.WriteLine("Navigating: " + e.Url);
        }

        public override void brwMain_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
            Console.WriteLine("Navigated: " + e.Url);
        }

        public override void brwMain_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
        {
            Console.WriteLine("DocumentCompleted: " + e.Url);
        }

        /// <summary>
        /// The WinForms WebBrowser control must live on a single-threaded apartment thread, or
        /// creating it throws.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.Run(new frmExample());
        }
    }
}
