namespace Talratra.Testplan.SolidWorks.Data
{
    /// <summary>
    /// What a test step keeps of the drawing (as XML in its CustomData): the persist references of
    /// its stamp and of its element (Base64), and where the element was when the stamp was placed.
    /// </summary>
    public class CustomData
    {
        public string StampId { get; set; } = "";
        public string ElementId { get; set; } = "";
        public Point ReferencePoint { get; set; }
    }
}
