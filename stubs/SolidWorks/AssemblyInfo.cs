// Stand-in for the SolidWorks API: the host start draws from the drawing's internal data.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SolidWorksHost")]
