/*
 * Links a test step to an order number. IsEqual compares only Order, and Clone copies both values
 * while keeping the same TestStep reference.
 */
namespace Talratra.Testplan.Common.TestStep
{
    public class Relation
    {
        public TestStepBase TestStep { get; set; }

        public int Order { get; set; }

        public bool IsEqual(Relation relation)
        {
            return Order == relation.Order;
        }

        public Relation Clone()
        {
            return new Relation() { TestStep = this.TestStep, Order = this.Order };
        }
    }
}
