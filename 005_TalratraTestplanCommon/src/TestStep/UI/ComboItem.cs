namespace Talratra.Testplan.Common.TestStep.UI
{
    /// <summary>
    /// Combo box item with data
    /// </summary>
    /// <typeparam name="T"></typeparam>
    public class ComboItem<T>
    {
        /// <summary>
        /// Initializes a new instance of type ComboItem
        /// </summary>
        /// <param name="id">Item id</param>
        /// <param name="displayName">Display name</param>
        /// <param name="data">Date which will be linked with item</param>
        public ComboItem(string id, string displayName, T data)
        {
            this.Id = id;
            this.DisplayName = displayName;
            this.Data = data;
        }

        /// <summary>
        /// Gets the item id
        /// </summary>
        public string Id { get; private set; }

        /// <summary>
        /// Gets the display name
        /// </summary>
        public string DisplayName { get; private set; }

        /// <summary>
        /// Gets the connected data
        /// </summary>
        public T Data { get; private set; }

        /// <summary>
        /// String representation
        /// </summary>
        /// <returns>Display name</returns>
        public override string ToString()
        {
            // Combo boxes show an item by its ToString text, so this text is what the user sees.
            return this.DisplayName;
        }
    }
}
