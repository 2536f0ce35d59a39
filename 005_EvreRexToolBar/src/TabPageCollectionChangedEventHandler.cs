namespace EvreRex.ToolBar
{
    using System.Windows.Forms;

    /// <summary>
    /// Indicates change within a tab page collection.
    /// </summary>
    public delegate void TabPageCollectionChangedEventHandler(object sender, TabPageCollectionEventArgs e);
}
