namespace Talratra.Testplan.SolidWorks.Data
{
	/// <summary>
	/// Entry of SolidWorks project.
	/// </summary>
	public class ProjectEntry
	{
		/// <summary>
		/// Testplan key of project
		/// </summary>
		public string TestplanKey { get; set; }

		/// <summary>
		/// Data of project entry
		/// </summary>
		public byte[] Data { get; set; }
	}
}
