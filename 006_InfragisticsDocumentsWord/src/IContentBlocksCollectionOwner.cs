namespace Infragistics.Documents.Word
{
    /// <summary>
    /// An object that can own a <see cref="ContentBlocksCollection"/>.
    /// </summary>
    internal interface IContentBlocksCollectionOwner
    {
        #region Properties

        /// <summary>
        /// Gets the type of the owner.
        /// </summary>
        ContentBlocksCollection.OwnerType OwnerType { get; }

        #endregion //Properties

        #region Methods

        /// <summary>
        /// Returns a boolean indicating whether the specified <see cref="ContentBlock"/> is the last <see cref="ContentBlock"/> in a collection which is not necessisarily defined within the current type.
        /// For example a <see cref="Table"/> is typically presented within a <see cref="Section"/>. 
        /// When a <see cref="Table"/> is the last <see cref="ContentBlock"/> in a <see cref="ContentBlocksCollection"/> then this method will return false because the parent 
        /// <see cref="Section"/> does not support assigning section breaks to <see cref="Table"/> objects.
        /// </summary>
        /// <param name="contentBlock">The <see cref="ContentBlock"/> to test.</param>
        /// <returns>A boolean indicating whether the specified <see cref="ContentBlock"/> is the last <see cref="ContentBlock"/> in a collection which is not necessisarily defined within the current type.</returns>
        bool SupportsSection(ContentBlock contentBlock);

        #endregion //Methods

        /// <summary>
        /// Gets a delegate that will be invoked right before content blocks are to be removed from the collection.
        /// </summary>
        ContentBlocksCollection.ItemRemovingDelegate ItemRemovingDelegate { get; }

        /// <summary>
        /// The parent collection
        /// </summary>
        ContentBlocksCollection Parent { get; }

        /// <summary>
        /// Gets a boolean that indicates if this instance is a semantic header or footer.
        /// </summary>
        bool IsHeaderOrFooter { get; }
    }
}
