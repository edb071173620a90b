/*
 * Declares two event delegate types for page URL changes, each taking a sender and EventArgs.
 */
using System;
using System.Windows.Forms;
namespace CommonUtil
{
    public delegate void PageURLChangeEvent(object sender, EventArgs e);
    public delegate void ActivePageURLChangeEvent(object sender, EventArgs e);
}
