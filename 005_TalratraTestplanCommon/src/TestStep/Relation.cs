namespace Talratra.Testplan.Common.TestStep
{
    /// <summary>
    /// Relation of a test step to another test step
    /// </summary>
    public class Relation
    {
        /// <summary>
        /// Gets or sets the target test step
        /// </summary>
        public TestStepBase TestStep { get; set; }

        /// <summary>
        /// Gets or sets the order of the test step relation
        /// </summary>
        public int Order { get; set; }
        
        /// <summary>
        /// Compares with other test step relation
        /// </summary>
        /// <param name="relation">Relation</param>
        /// <returns>true, if relation is the same</returns>
        public bool IsEqual(Relation relation)
        {
            // Only Order is compared. Relations that point at different test steps but share an
            // order count as equal.
            return this.Order == relation.Order;
        }

        /// <summary>
        /// Creates a copy of current test step relation
        /// </summary>
        /// <returns>Cloned instance</returns>
        public Relation Clone()
        {
            // Shallow copy: the clone refers to the same target test step object.
            return new Relation { TestStep = this.TestStep, Order = this.Order};
        }
    }
}
