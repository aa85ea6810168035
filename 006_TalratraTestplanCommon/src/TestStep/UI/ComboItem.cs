namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Combo item class.
    /// </summary>
    /// <typeparam name="T"></typeparam>
    public class ComboItem<T>
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="id">Item id.</param>
        /// <param name="displayName">Display name.</param>
        /// <param name="data">Item data.</param>
        public ComboItem(string id, string displayName, T data)
        {
            Id = id;
            DisplayName = displayName;
            Data = data;
        }

        /// <summary>
        /// Gets the item id.
        /// </summary>
        public string Id { get; private set; }

        /// <summary>
        /// Gets the display name.
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Gets the item data.
        /// </summary>
        public T Data { get; private set; }

        /// <summary>
        /// Converts to string.
        /// </summary>
        public override string ToString()
        {
            // Lists render an item by its display name.
            return DisplayName;
        }
    }
}
