using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Talratra.Tests.CS")]
