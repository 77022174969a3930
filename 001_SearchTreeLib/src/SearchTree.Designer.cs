namespace SearchTreeLib
{
partial class SearchTree
{
    /// <summary>Required designer variable.</summary>
    private System.ComponentModel.IContainer components = null;

    // Whether the user may drag column and row borders; ReplaceMouseEventArgs reads them.
    private bool pv_bColumnResizable;
    private bool pv_bRowResizable;

    private void InitializeComponent()
    {
        components = new System.ComponentModel.Container();
    }
}
}
