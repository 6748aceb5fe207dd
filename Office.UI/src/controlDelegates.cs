/*
 * Declares the event delegate types that the Office.UI controls expose. Most share the standard
 * sender-plus-EventArgs shape, while the rest pass a string, an int or several values instead.
 */
using System;
using System.Windows.Forms;

namespace Office.UI
{
    public delegate void Edit(System.Object sender, System.EventArgs e);
    public delegate void Minus(System.Object sender, System.EventArgs e);
    public delegate void Plus(System.Object sender, System.EventArgs e);
    public delegate void Refresh(System.Object sender, System.EventArgs e);
    public delegate void OnIns(System.Object sender, System.EventArgs e);
    public delegate void OnDel(System.Object sender, System.EventArgs e);
    public delegate void OnF2(System.Object sender, System.EventArgs e);
    public delegate void OnF4(System.Object sender, System.EventArgs e);
    public delegate void OnPast(System.Object sender, System.EventArgs e);
    public delegate void Print(System.Object sender, System.EventArgs e);
    public delegate void OnColumnChange(System.Object sender, string e);
    public delegate void NewHeight(System.Object sender, int e);
    /// <summary>
    /// controlF raises this with the filter expression it built, or with an empty string when the
    /// filter is to be cleared.
    /// </summary>
    public delegate void FindChanged(System.Object sender, string e);
    public delegate void MyClick(System.Object sender, System.EventArgs e);
    public delegate void MyClickV(System.Object sender, System.EventArgs e);
    public delegate void MinTrayBtnClickedEventHandler(object sender, EventArgs e);

    /// <summary>
    /// Passes a column index together with a bool state for that column.
    /// </summary>
    public delegate void VisibleChangedView(System.Object sender, int Column, bool ColumnState);
    /// <summary>
    /// Passes an int, a report string and a type string along with the sender.
    /// </summary>
    public delegate void ReportChanged(System.Object sender, int e, string report, string type);
 }
