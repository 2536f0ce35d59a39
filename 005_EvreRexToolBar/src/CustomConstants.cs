namespace EvreRex.ToolBar
{
    /// <summary>
    /// Property names under which the tool collection reports its changes.
    /// </summary>
    internal static class CustomConstants
    {
        /// <summary>
        /// A tool was added to or removed from the collection, or the collection was cleared.
        /// ToolBar.Tools_PropertyChanged checks the selection on this name.
        /// </summary>
        internal const string TOOLCOLLECTION_CHANGED = "Tools";

        /// <summary>
        /// Prefix of the name reported when a property of one tool changes; the tool's own
        /// property name follows it.
        /// </summary>
        internal const string TOOLCOLLECTION_ITEM_CHANGED = "Tools.";
    }
}
