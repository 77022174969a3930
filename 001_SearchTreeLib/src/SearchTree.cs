using System.Windows.Forms;

namespace SearchTreeLib
{
public partial class SearchTree : DataGrid
{

    // SearchTree overrides dispose to clean up the component list.
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            if (components != null)
            {
                components.Dispose();
            }
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Every mouse handler forwards adjusted coordinates, so down, move and up events agree on the
    /// position.
    /// </summary>
    protected override void OnMouseDown(MouseEventArgs e)
    {
        base.OnMouseDown(ReplaceMouseEventArgs(e));
    }
    protected override void OnMouseMove(MouseEventArgs e)
    {
        base.OnMouseMove(ReplaceMouseEventArgs(e));
    }
    protected override void OnMouseUp(MouseEventArgs e)
    {
        base.OnMouseUp(ReplaceMouseEventArgs(e));
    }
    /// <summary>
    /// Returns a copy of e with X/Y moved left/up off any resize border that is disabled. Button,
    /// Clicks and Delta are kept unchanged.
    /// </summary>
    protected MouseEventArgs ReplaceMouseEventArgs(MouseEventArgs e)
    {
        int PosX = e.X;
        int PosY = e.Y;
        if (pv_bColumnResizable == false)
        {
            // Steps left one pixel at a time until HitTest no longer reports a column border, so
            // the base grid never starts a column drag.
            while (HitTest(PosX, PosY).Type == DataGrid.HitTestType.ColumnResize)
            {
                PosX -= 1;
            }
        }
        if (pv_bRowResizable == false)
        {
            // Runs after the column loop and tests the already shifted PosX, so both adjustments
            // apply together.
            while (HitTest(PosX, PosY).Type == DataGrid.HitTestType.RowResize)
            {
                PosY -= 1;
            }
        }
        return new MouseEventArgs(e.Button, e.Clicks, PosX, PosY, e.Delta);
    }

    public SearchTree()
    {
        // Resizing is off by default, set before InitializeComponent runs.
        pv_bColumnResizable = false;
        pv_bRowResizable = false;
        InitializeComponent();
        // A click does not focus the grid: Mono's DataGrid throws when it enters a read-only grid
        // whose table has no rows, as the condition trail's has.
        SetStyle(ControlStyles.Selectable, false);
    }
}
}
